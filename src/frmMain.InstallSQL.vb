' Installs a local SQL Server instance for the product picked in lstProduct, then gives that
' product its own sysadmin login on the instance. InstallSQL checks prerequisites and the instance
' name, generates the sa password, and picks a setup argument string and a login command from the
' product text and the form-level eSQLVersion. It then runs the setup file named in txtSetupFile,
' either directly or through PsExec.exe, and waits for it to finish. For MSDE it starts the
' service by hand, and finally it launches osql or sqlcmd to add the login. The steps pass their
' results through strInstallCommand, strPassword and strAddUser, while lblRunning shows progress.
Imports System.IO
Imports Microsoft.Win32
Imports System.Management
Imports System.ServiceProcess
Imports System.Security.AccessControl
Imports System.Security.Principal
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole install on the UI thread, so each WaitForExit below blocks the form until
    ''' that process ends. The steps run in a fixed order: validate the name, build the strings, run
    ''' setup, start the MSDE service, then add the login. Each step uses what the one before it
    ''' produced, and the login needs a running instance to connect to.
    ''' </summary>
    Private Sub InstallSQL()
        Dim strInstallCommand As String
        ' SetupPrerequisites is called before anything else. When it returns False the method
        ' skips to its end without showing a message, touching lblRunning or assigning any field.
        If SetupPrerequisites() Then
            ' The instance name is pasted unquoted into setup switches, the -S argument of sqlcmd
            ' or osql, and the MSSQL$ service name, so only letters, digits, _, $ and # are
            ' allowed. For example SQL_2012 passes, while MY SQL (a space) or A;B is rejected.
            ' Because the pattern uses * rather than +, an empty name also passes.
            If Not System.Text.RegularExpressions.Regex.IsMatch(cboInstanceName.Text, "^[A-Za-z0-9_$#]*$") Then
                MsgBox("Invalid instance name.")
                Return
            End If
            ' Starts empty so that a product or version with no matching branch leaves it empty;
            ' the check after the Select relies on that to skip setup.
            strInstallCommand = String.Empty
            ' A new sa password is generated on each call and kept in the form-level strPassword,
            ' where it stays after this method returns. Every branch below splices it unquoted
            ' directly after SAPWD=.
            strPassword = PasswordGenerator()
            ' Dispatches on the exact text of the selected product. Each branch sets
            ' strInstallCommand for the SQL versions it supports and, in most branches, strAddUser
            ' with that product's login. A product matching no Case, or a version a branch does
            ' not list, leaves strInstallCommand empty.
            Select Case lstProduct.SelectedItem
                Case "MEINVOICE"
                    ' Only SQL2014 gets a command for this product. This branch does not assign
                    ' strAddUser, and the login step after setup runs only when that field is not
                    ' empty.
                    If eSQLVersion = SQLVersion.SQL2014 Then
                        ' The SQL2014 strings differ from the SQL2012 ones only by adding
                        ' HasSecurityBackupAndDebugPrivilegesCheck to /SkipRules; all the other
                        ' switches are the same in both.
                        strInstallCommand = "/QS /ACTION=Install /SkipRules=HasSecurityBackupAndDebugPrivilegesCheck PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"
                    End If

                Case "DRAMEVIA AMIS ACT"

                    ' Only SQL2008 produces a command here. The string is the same /QS switch set
                    ' that the SQL2012 branches use elsewhere.
                    If eSQLVersion = SQLVersion.SQL2008 Then
                        ' /QS with /Hideconsole and /INDICATEPROGRESS=0 runs setup unattended. It
                        ' installs only the database engine and sets the engine and Browser
                        ' services to start automatically under NT AUTHORITY\SYSTEM. It puts
                        ' Builtin\Administrators and the current user in sysadmin, turns on
                        ' mixed-mode security with the generated sa password, and enables TCP.
                        strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"
                    End If
                    ' -S .\name targets the named instance on this machine, and with no -U sqlcmd
                    ' connects with the Windows identity of whoever runs it. The -Q batch first
                    ' creates a SQL login with sp_addlogin and then adds it to the sysadmin role,
                    ' so the two procedures must stay in this order.
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISAAMISACT','<SQL_LOGIN_PASSWORD_1>';EXEC sp_addsrvrolemember @loginame = N'MISAAMISACT', @rolename = N'sysadmin';"""


                Case "DRAMEVIA CUKCUK"
                    ' Versions other than SQL2008R2 and SQL2012 fall through this inner Select
                    ' untouched. That leaves strInstallCommand empty and skips setup, while
                    ' strAddUser is still assigned below.
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2008R2
                            ' Uses the property-style arguments: /qb followed by bare NAME=value
                            ' pairs that install the engine, data files and replication with
                            ' mixed-mode security. DisableNetworkProtocols=0 leaves network
                            ' protocols enabled. Unlike the /QS strings, this one names no service
                            ' account and has no TCP switch.
                            strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                        Case SQLVersion.SQL2012
                            ' This is the same /QS switch set as every other SQL2012 branch. Each
                            ' copy is a separate literal, so changing one does not change the
                            ' others.
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"

                    End Select
                    ' Creates the login for this product after setup. The login name and its fixed
                    ' password sit inside single quotes in the -Q batch, so a quote inside either
                    ' would end the T-SQL string early.
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISACUKCUKVN','<SQL_LOGIN_PASSWORD_2>';EXEC sp_addsrvrolemember @loginame = N'MISACUKCUKVN', @rolename = N'sysadmin';"""

                ' Only SQL2012 and SQL2014 are handled here; SQL2014 gets the variant that skips
                ' one extra setup rule.
                Case "DRAMEVIA SME.NET 2021"
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2012
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"

                        Case SQLVersion.SQL2014
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=HasSecurityBackupAndDebugPrivilegesCheck PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"


                    End Select
                    ' The 2020 branch below uses the same password literal; only the login name
                    ' differs.
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISASME2021','<SQL_LOGIN_PASSWORD_3>';EXEC sp_addsrvrolemember @loginame = N'MISASME2021', @rolename = N'sysadmin';"""


                ' Builds exactly the same install strings as the 2021 branch above; only the login
                ' added afterwards differs.
                Case "DRAMEVIA SME.NET 2020"
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2012
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"

                        Case SQLVersion.SQL2014
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=HasSecurityBackupAndDebugPrivilegesCheck PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"


                    End Select
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISASME2020','<SQL_LOGIN_PASSWORD_3>';EXEC sp_addsrvrolemember @loginame = N'MISASME2020', @rolename = N'sysadmin';"""

                ' Handles only SQL2008. For any other version strInstallCommand stays empty, so
                ' the run step is skipped and the strAddUser assigned below is not used in this
                ' call.
                Case "DRAMEVIA SME.NET 2019"

                    If eSQLVersion = SQLVersion.SQL2008 Then
                        strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"
                    End If

                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISASME2019','<SQL_LOGIN_PASSWORD_2>';EXEC sp_addsrvrolemember @loginame = N'MISASME2019', @rolename = N'sysadmin';"""

                ' Follows the same SQL2008-only rule as the 2019 branch, with its own login name.
                Case "DRAMEVIA SME.NET 2017"


                    If eSQLVersion = SQLVersion.SQL2008 Then
                        strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"
                    End If
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISASME2017','<SQL_LOGIN_PASSWORD_2>';EXEC sp_addsrvrolemember @loginame = N'MISASME2017', @rolename = N'sysadmin';"""

                ' Accepts SQL2008R2 with the property-style string or SQL2012 with the /QS string;
                ' any other version builds no command.
                Case "DRAMEVIA SME.NET 2015"
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2008R2
                            strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                        Case SQLVersion.SQL2012
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"
                    End Select

                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISASME2015','<SQL_LOGIN_PASSWORD_2>';EXEC sp_addsrvrolemember @loginame = N'MISASME2015', @rolename = N'sysadmin';"""

                ' This branch and the next one assign no strAddUser. The login step after setup
                ' reads that field as it already stands.
                Case "DRAMEVIA SME.NET 2012"
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2008R2
                            strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                        Case SQLVersion.SQL2012
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"
                    End Select
                Case "DRAMEVIA SME.NET 2010"
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2008R2
                            strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                        Case SQLVersion.SQL2012
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"

                    End Select

                ' This branch covers MSDE only and uses the shortest property string: COLLATION
                ' instead of SQLCOLLATION and no feature list. After setup, the MSDE path starts
                ' the service with sc and adds the login through osql.
                Case "DRAMEVIA SME 7.9"
                    If eSQLVersion = SQLVersion.MSDE Then
                        strInstallCommand = "/qb InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 COLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                    End If
                    ' -E asks osql for a trusted Windows connection. The batch has a space after
                    ' the first semicolon, unlike the non-MSDE strings, and T-SQL treats both
                    ' forms the same.
                    strAddUser = "-E -S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISASME79','<SQL_LOGIN_PASSWORD_4>'; EXEC sp_addsrvrolemember @loginame = N'MISASME79', @rolename = N'sysadmin';"""
                ' Identical to the 7.9 branch above except for the login name.
                Case "DRAMEVIA SME 7.5"
                    If eSQLVersion = SQLVersion.MSDE Then
                        strInstallCommand = "/qb InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 COLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                    End If
                    strAddUser = "-E -S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISASME75','<SQL_LOGIN_PASSWORD_4>'; EXEC sp_addsrvrolemember @loginame = N'MISASME75', @rolename = N'sysadmin';"""

                ' Same version handling as the other SQL2008R2/SQL2012 branches; any other version
                ' leaves no command, and setup is skipped.
                Case "DRAMEVIA MIMOSA.NET 2020"
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2008R2
                            strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                        Case SQLVersion.SQL2012
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"


                    End Select


                    ' The 2019, 2017 and 2014 branches below share this password literal; each
                    ' creates its own login name.
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISAMIMOSA2020','<SQL_LOGIN_PASSWORD_5>';EXEC sp_addsrvrolemember @loginame = N'MISAMIMOSA2020', @rolename = N'sysadmin';"""

                Case "DRAMEVIA MIMOSA.NET 2019"
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2008R2
                            strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                        Case SQLVersion.SQL2012
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"


                    End Select


                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISAMIMOSA2019','<SQL_LOGIN_PASSWORD_5>';EXEC sp_addsrvrolemember @loginame = N'MISAMIMOSA2019', @rolename = N'sysadmin';"""
                ' This branch has no version check, so the property-style command is built
                ' whatever eSQLVersion holds and is never empty for this product. It adds
                ' SQLACCOUNT="NT AUTHORITY\SYSTEM" to run the service as SYSTEM, which the
                ' version-checked SQL2008R2 strings leave out.
                Case "DRAMEVIA MIMOSA.NET 2017"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISAMIMOSA2017','<SQL_LOGIN_PASSWORD_5>';EXEC sp_addsrvrolemember @loginame = N'MISAMIMOSA2017', @rolename = N'sysadmin';"""
                Case "DRAMEVIA MIMOSA.NET 2014"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISAMIMOSA2014','<SQL_LOGIN_PASSWORD_5>';EXEC sp_addsrvrolemember @loginame = N'MISAMIMOSA2014', @rolename = N'sysadmin';"""
                ' Creates the same login name with the same password as the 2009 branch below.
                Case "DRAMEVIA MIMOSA.NET 2012"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""

                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISAMIMOSA','<SQL_LOGIN_PASSWORD_4>';EXEC sp_addsrvrolemember @loginame = N'MISAMIMOSA', @rolename = N'sysadmin';"""
                Case "DRAMEVIA MIMOSA.NET 2009"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISAMIMOSA','<SQL_LOGIN_PASSWORD_4>';EXEC sp_addsrvrolemember @loginame = N'MISAMIMOSA', @rolename = N'sysadmin';"""

                ' All the X1 branches build the same unconditional property-style string; they
                ' differ only in the login they create.
                Case "DRAMEVIA MIMOSA.NET X1 2019"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""

                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIAMimosaX12019','<SQL_LOGIN_PASSWORD_2>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIAMimosaX12019', @rolename = N'sysadmin';"""

                Case "DRAMEVIA MIMOSA.NET X1 2017"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""

                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIAMimosaX12017','<SQL_LOGIN_PASSWORD_2>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIAMimosaX12017', @rolename = N'sysadmin';"""

                Case "DRAMEVIA MIMOSA.NET X1 2014"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""

                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIAMimosaX12014','<SQL_LOGIN_PASSWORD_2>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIAMimosaX12014', @rolename = N'sysadmin';"""

                Case "DRAMEVIA MIMOSA.NET X1 2012"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""

                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIAMimosaX12012','<SQL_LOGIN_PASSWORD_2>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIAMimosaX12012', @rolename = N'sysadmin';"""

                Case "DRAMEVIA MIMOSA.NET X1 2010"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""

                    ' The X1 2010 login uses a different password literal from the other X1
                    ' branches above.
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIAMimosaX12010','<SQL_LOGIN_PASSWORD_4>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIAMimosaX12010', @rolename = N'sysadmin';"""


                ' Shares its login name and password with the 2009 branch further down.
                Case "DRAMEVIA BAMBOO.NET 2012"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISABAMBOO','<SQL_LOGIN_PASSWORD_6>';EXEC sp_addsrvrolemember @loginame = N'MISABAMBOO', @rolename = N'sysadmin';"""
                ' Only SQL2008R2 and SQL2012 are handled; the login below is assigned for every
                ' version.
                Case "DRAMEVIA BAMBOO.NET 2020"
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2008R2
                            strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                        Case SQLVersion.SQL2012
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"

                    End Select
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIABamboo2020','<SQL_LOGIN_PASSWORD_5>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIABamboo2020', @rolename = N'sysadmin';"""

                Case "DRAMEVIA BAMBOO.NET 2019"
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2008R2
                            strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                        Case SQLVersion.SQL2012
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"

                    End Select
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIABamboo2019','<SQL_LOGIN_PASSWORD_5>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIABamboo2019', @rolename = N'sysadmin';"""

                ' No version check here; this is the same string as the other unconditional
                ' branches.
                Case "DRAMEVIA BAMBOO.NET 2017"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIABamboo2017','<SQL_LOGIN_PASSWORD_5>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIABamboo2017', @rolename = N'sysadmin';"""
                Case "DRAMEVIA BAMBOO.NET 2015"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIABamboo2015','<SQL_LOGIN_PASSWORD_5>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIABamboo2015', @rolename = N'sysadmin';"""
                Case "DRAMEVIA BAMBOO.NET 2009"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISABAMBOO','<SQL_LOGIN_PASSWORD_6>';EXEC sp_addsrvrolemember @loginame = N'MISABAMBOO', @rolename = N'sysadmin';"""

                ' The X1 branches of this product again differ only in the login; the 2012 one
                ' uses a different password literal.
                Case "DRAMEVIA BAMBOO.NET X1 2015"

                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIABambooX12015','<SQL_LOGIN_PASSWORD_5>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIABambooX12015', @rolename = N'sysadmin';"""

                Case "DRAMEVIA BAMBOO.NET X1 2019"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIABambooX12019','<SQL_LOGIN_PASSWORD_5>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIABambooX12019', @rolename = N'sysadmin';"""

                Case "DRAMEVIA BAMBOO.NET X1 2012"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIABambooX12012','<SQL_LOGIN_PASSWORD_4>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIABambooX12012', @rolename = N'sysadmin';"""

                ' The 2021 branch has no version check and uses the property-style string, while
                ' the older versions below accept only MSDE.
                Case "DRAMEVIA PANDA.NET 2021"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISAPANDA2021','<SQL_LOGIN_PASSWORD_4>';EXEC sp_addsrvrolemember @loginame = N'MISAPANDA2021', @rolename = N'sysadmin';"""

                Case "DRAMEVIA PANDA.NET 2011"
                    ' Only MSDE gets a command. Because eSQLVersion is then MSDE, the login is
                    ' added by osql with the -E string below.
                    If eSQLVersion = SQLVersion.MSDE Then
                        strInstallCommand = "/qb InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 COLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                    End If
                    strAddUser = "-E -S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIAPanda2010','<SQL_LOGIN_PASSWORD_4>'; EXEC sp_addsrvrolemember @loginame = N'DRAMEVIAPanda2010', @rolename = N'sysadmin';"""
                Case "DRAMEVIA PANDA.NET 2008"
                    If eSQLVersion = SQLVersion.MSDE Then
                        strInstallCommand = "/qb InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 COLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                    End If
                    strAddUser = "-E -S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIAPanda2008','<SQL_LOGIN_PASSWORD_4>'; EXEC sp_addsrvrolemember @loginame = N'DRAMEVIAPanda2008', @rolename = N'sysadmin';"""
                ' The 2008 and 2006 branches repeat the MSDE-only pattern, each with its own login
                ' name.
                Case "DRAMEVIA PANDA.NET 2006"
                    If eSQLVersion = SQLVersion.MSDE Then
                        strInstallCommand = "/qb InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 COLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                    End If
                    strAddUser = "-E -S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIAPanda2006','<SQL_LOGIN_PASSWORD_4>'; EXEC sp_addsrvrolemember @loginame = N'DRAMEVIAPanda2006', @rolename = N'sysadmin';"""

                Case "DRAMEVIA CRM.NET 2008"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISACRM','<SQL_LOGIN_PASSWORD_4>';EXEC sp_addsrvrolemember @loginame = N'MISACRM', @rolename = N'sysadmin';"""
                ' This branch and the next build the same install string and create the same login
                ' with the same password, so either choice gives an identical instance.
                Case "DRAMEVIA SALA.NET"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIAPayroll','<SQL_LOGIN_PASSWORD_4>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIAPayroll', @rolename = N'sysadmin';"""

                Case "DRAMEVIA Payroll.NET"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'DRAMEVIAPayroll','<SQL_LOGIN_PASSWORD_4>';EXEC sp_addsrvrolemember @loginame = N'DRAMEVIAPayroll', @rolename = N'sysadmin';"""

                Case "DRAMEVIA Invoice Publisher 2012"
                    strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & " SQLACCOUNT=""NT AUTHORITY\SYSTEM"""
                    strAddUser = "-S .\" & cboInstanceName.Text & " -Q ""EXEC sp_addlogin 'MISAIP2012','<SQL_LOGIN_PASSWORD_4>';EXEC sp_addsrvrolemember @loginame = N'MISAIP2012', @rolename = N'sysadmin';"""

                ' Handles SQL2008R2 and SQL2012 but assigns no strAddUser for this product.
                Case "DRAMEVIA QLTH Converter"
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2008R2
                            strInstallCommand = "/qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & cboInstanceName.Text & " DisableNetworkProtocols=0 SQLAUTOSTART=1 SQLBROWSERAUTOSTART=1 ENABLERANU=0 SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS SECURITYMODE=SQL SAPWD=" & strPassword & ""
                        Case SQLVersion.SQL2012
                            strInstallCommand = "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /Hideconsole /INDICATEPROGRESS=0 /FEATURES=SQLEngine /INSTANCENAME=" & cboInstanceName.Text & " /BROWSERSVCSTARTUPTYPE=Automatic /SQLSVCSTARTUPTYPE=Automatic /SQLSYSADMINACCOUNTS=""Builtin\Administrators"" /SQLSVCACCOUNT=""NT AUTHORITY\SYSTEM"" /SECURITYMODE=SQL /SAPWD=" & strPassword & " /TCPENABLED=1 /ERRORREPORTING=0 /SQLCOLLATION=SQL_Latin1_General_CP1_CI_AS /IACCEPTSQLSERVERLICENSETERMS=1 /ADDCURRENTUSERASSQLADMIN=1 /ENABLERANU=1 /SQMREPORTING=0"

                    End Select


            End Select
            ' Setup runs only if a command was built, with SQL2000 as the exception: it has its
            ' own installer routine and needs no command from the Select.
            If strInstallCommand <> String.Empty OrElse eSQLVersion = SQLVersion.SQL2000 Then
                lblRunning.Text = "Installing SQL..."
                lblRunning.Visible = True
                ' InstallSQL2000 takes over the SQL2000 install. The Return skips the MSDE service
                ' start, the login step and the hiding of lblRunning at the end of this method.
                If eSQLVersion = SQLVersion.SQL2000 Then
                    InstallSQL2000()
                    Return
                ElseIf eSQLVersion = SQLVersion.SQL2014 Then
                    lblRunning.Text = "Extracting Installer..."
                    Dim procExtract As Process = Process.Start(txtSetupFile.Text, "/q")
                    procExtract.WaitForExit()
                    Dim fi As FileInfo = New FileInfo(txtSetupFile.Text)
                    ' Rebuilds the path to the extracted setup.exe by cutting the file name at its
                    ' first dot. For example, Media.v1.exe in any folder becomes <current
                    ' directory>\Media\setup.exe. The text box is overwritten, so the launch below
                    ' starts setup.exe. A name with no dot makes IndexOf return -1, and Substring
                    ' then throws.
                    txtSetupFile.Text = System.Environment.CurrentDirectory & "\" & fi.Name.Substring(0, fi.Name.IndexOf(".")) & "\setup.exe"
                End If
                ' Restores the label after extraction; for the other versions it just repeats the
                ' text already set above.
                lblRunning.Text = "Installing SQL..."
                ' When chkSQLRunWithSystem is ticked, setup is launched through PsExec.exe, found
                ' in the installer folder under the current directory. -s runs setup as the SYSTEM
                ' account and -i shows it on the interactive desktop. The setup path is quoted so
                ' it may contain spaces, and strInstallCommand follows unquoted.
                If chkSQLRunWithSystem.Checked Then
                    Dim procInstall As Process = Process.Start(System.Environment.CurrentDirectory & "\DRAMEVIA Installer\PsExec.exe", " -s -i """ & txtSetupFile.Text & """ " & strInstallCommand)
                    procInstall.WaitForExit()
                Else
                    ' Otherwise setup runs as a direct child of this program, under the same
                    ' account and rights.
                    Dim procInstall As Process = Process.Start(txtSetupFile.Text, strInstallCommand)

                    ' Blocks the form until setup ends, so the service start and the login step
                    ' below begin only after setup has finished.
                    procInstall.WaitForExit()
                End If

                If eSQLVersion = SQLVersion.MSDE Then
                    ' The MSDE service is started by hand under the MSSQL$<instance> name that
                    ' named instances use. sc is waited for, so the login tool finds it running.
                    Dim procInstallStart As Process = Process.Start("sc", "start MSSQL$" & cboInstanceName.Text)
                    procInstallStart.WaitForExit()
                End If
                If strAddUser <> String.Empty Then
                    ' If sqlcmd or osql cannot be started, for example because it is not on the
                    ' PATH, Process.Start throws and its message is shown: the install is then left
                    ' without the product login. The tool is not waited for.
                    Try
                        ' osql is used for MSDE and sqlcmd for every other version; the MSDE login
                        ' strings carry -E to match.
                        If eSQLVersion = SQLVersion.MSDE Then
                            Process.Start("osql", strAddUser)
                        Else
                            Process.Start("sqlcmd", strAddUser)
                        End If
                    Catch ex As Exception
                        CommonFunction.ShowExclamation(ex.Message)
                    End Try
                End If
            End If
            ' Runs on every path that passed SetupPrerequisites except SQL2000, including when no
            ' command was built. The login tool started above may still be running when the label
            ' is hidden.
            lblRunning.Visible = False
        End If
    End Sub


End Class
