' Provides a form for inspecting and configuring local SQL Server instances. It lists SQL-related
' Windows services and can start, stop or restart them. It also connects to the instance typed or
' picked in cboServer to switch the login mode, enable and reset the sa login, and read or write
' TCP settings. Every database action follows the same path: read and trim cboServer into
' strServer, rebuild strConnectionString through LoadConnectionString, run one T-SQL batch on a
' fresh connection, and report through ShowInfomation or ShowExclamation. Service actions share
' lvwServices, which ServiceSQL rebuilds using the three name filters that
' chkServicesSQL_CheckedChanged sets.
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Management

Public Class frmSQLConfig
    ''' <summary>
    ''' Rebuilt by LoadConnectionString from strServer at the start of every database action, so it
    ''' always targets the server named at that click.
    ''' </summary>
    Dim strConnectionString As String
    Const mscSQLSign As String = "[MISASQL]"
    Const mscRearSQLName As String = ">>"
    Const mscFrontSQLName As String = "<<"
    Const mscEndingQuerySign As String = "DRAMEVIA_ending_query_sign"
    Const mscSQLHeader As String = "[HEADER]"
    ''' <summary>
    ''' Filled from the trimmed cboServer text by each database handler; an empty value stops the
    ''' handler before any connection is made.
    ''' </summary>
    Private strServer As String = String.Empty
    ''' <summary>
    ''' Substrings that ServiceSQL looks for in each service name; an empty string matches every
    ''' service.
    ''' </summary>
    Public strSQLServiceName1 As String
    Public strSQLServiceName2 As String
    Public strSQLServiceName3 As String
    Public _Info As InformationClass

    'Set string connectionString
    Private Sub LoadConnectionString()
        ' Connects to master as the current Windows account. Connection Timeout lets Open wait up
        ' to 1800 seconds; command timeouts keep their default.
        strConnectionString = "Data Source=" & strServer & ";Initial Catalog=master;Integrated Security=True;Connection Timeout=1800"
    End Sub

    ''' <summary>
    ''' Returns True only when the named service reports Running. Any exception, such as a service
    ''' name that does not exist, is turned into False, so callers treat unknown services as not
    ''' running.
    ''' </summary>
    Function CheckServicesStart(ByVal strServicesName As String) As Boolean
        Try
            Dim serviceCnrl As New ServiceController(strServicesName)
            If serviceCnrl.Status = ServiceControllerStatus.Running Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally

        End Try
    End Function

    Private Sub cboServer_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboServer.DropDown
        Try
            With cboServer
                ' The list is cleared and rebuilt each time it drops down, so it reflects the
                ' current service states; text typed into the box is still used as the server
                ' name.
                .Items.Clear()
                ' Each value name under this key is one installed instance name. If the key is
                ' absent, the list stays empty and no error is shown.
                Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL", True)
                If Not key Is Nothing Then
                    Dim values As String() = key.GetValueNames
                    Dim value As String
                    For Each value In values
                        ' Only instances whose "MSSQL$" plus value-name service is Running are
                        ' offered. For example, value SQLEXPRESS checks service MSSQL$SQLEXPRESS
                        ' and adds ".\SQLEXPRESS". The default instance, value MSSQLSERVER, runs as
                        ' service MSSQLSERVER and is reached as ".". A missing service or lookup
                        ' error counts as not running.
                        If value = "MSSQLSERVER" Then
                            If CheckServicesStart(value) Then .Items.Add(".")
                        ElseIf CheckServicesStart("MSSQL$" & value) = True Then
                            .Items.Add(".\" & value)
                        End If
                    Next
                    key.Close()
                End If
            End With
        Catch ex As Exception
            ' Any registry error is reported here; items added before the error stay in the list.
            ShowExclamation(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Setting Checked to True raises CheckedChanged if the value changes, which fills the three
    ''' filters before ServiceSQL reads them. The explicit ServiceSQL call then rebuilds the list
    ''' once more.
    ''' </summary>
    Private Sub frmSQLConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load Services
        chkServicesSQL.Checked = True
        ServiceSQL()
    End Sub
    'Services
    Sub ServiceSQL()
        Dim service As System.ServiceProcess.ServiceController
        Dim services() As System.ServiceProcess.ServiceController
        Dim NewItem As ListViewItem
        ' A snapshot taken at call time; the status column does not change until ServiceSQL runs
        ' again.
        services = System.ServiceProcess.ServiceController.GetServices()

        lvwServices.Items.Clear()
        Try
            For Each service In services
                ' Contains is case-sensitive on ServiceName, and the filters are upper-cased. With
                ' the box checked, MSSQL$SQLEXPRESS matches "MSSQL$", MSSQLSERVER matches the
                ' second filter and SQLBrowser matches "SQLB", while SQLSERVERAGENT matches none.
                If (service.ServiceName.Contains(strSQLServiceName1.ToUpper) Or _
                    service.ServiceName.Contains(strSQLServiceName2.ToUpper) Or _
                    service.ServiceName.Contains(strSQLServiceName3.ToUpper)) Then

                    ' Column layout relied on elsewhere: the item text is DisplayName, SubItems(1)
                    ' is ServiceName (passed to Start, Stop and Restart), SubItems(2) is the
                    ' status name and SubItems(3) is the service type.
                    NewItem = lvwServices.Items.Add(service.DisplayName)
                    NewItem.SubItems.Add(service.ServiceName)
                    NewItem.SubItems.Add(service.Status.ToString)
                    NewItem.SubItems.Add(service.ServiceType.ToString)
                End If
            Next
        Catch ex As Exception
            ' Reports an exception raised while filtering; rows added before it stay in the list.
            MessageBox.Show("Không tìm thấy Services SQL.  Hãy kiểm tra lại", "Thông báo: " & ex.Source)
        Finally
        End Try

        ' Sorts by item text, which is the display name.
        lvwServices.Sorting = SortOrder.Ascending
        lvwServices.Sort()
        ' After a rebuild the old selection is gone, so Start, Stop and Restart are disabled until a
        ' row is clicked again.
        cmdStart.Enabled = False
        cmdStop.Enabled = False
        cmdRestart.Enabled = False
    End Sub

    Private Sub lvwServices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwServices.Click
        ' Chooses which buttons to enable from the status text in SubItems(2), which holds the
        ' enum name that Status.ToString produced. Stopped enables only Start, Running enables
        ' Stop and Restart, and pending or paused states disable all three.
        If lvwServices.SelectedItems(0).Text <> "" Then
            If lvwServices.SelectedItems(0).SubItems(2).Text = "Stopped" Then
                cmdStop.Enabled = False
                cmdStart.Enabled = True
                cmdRestart.Enabled = False
            ElseIf lvwServices.SelectedItems(0).SubItems(2).Text = "Running" Then
                cmdStop.Enabled = True
                cmdStart.Enabled = False
                cmdRestart.Enabled = True
            Else
                cmdStop.Enabled = False
                cmdStart.Enabled = False
                cmdRestart.Enabled = False
            End If
        End If

    End Sub


    Private Sub cmdStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        If lvwServices.SelectedItems(0).Text <> "" Then
            ' Passes the service name rather than the display name, because StopService matches on
            ' ServiceName.
            StopService(lvwServices.SelectedItems(0).SubItems(1).Text)
        End If
        ' StopService has already refreshed the list in its Finally block; this rebuilds it a
        ' second time.
        ServiceSQL()
    End Sub

    Sub StopService(ByVal ServiceName As String)
        Dim service As System.ServiceProcess.ServiceController
        Dim services() As System.ServiceProcess.ServiceController
        services = System.ServiceProcess.ServiceController.GetServices()
        Try
            For Each service In services
                ' Compares names case-insensitively and acts only on the first match. If nothing
                ' matches, nothing is stopped, but the list is still refreshed.
                If UCase(service.ServiceName) = UCase(ServiceName) Then
                    service.Stop()
                    ' WaitForStatus has no timeout, so the form blocks until the service reports
                    ' Stopped. Errors such as missing rights are caught below.
                    service.WaitForStatus(ServiceControllerStatus.Stopped)
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Không thể Stop Services. Thử bấm Refresh và kiểm tra lại", "Thông báo: " & ex.Source)
        Finally
            ' Runs on success and on failure, so the status column and button states always match
            ' the machine afterwards.
            ServiceSQL()

        End Try
    End Sub

    Sub StartService(ByVal ServiceName As String)
        Dim service As System.ServiceProcess.ServiceController
        Dim services() As System.ServiceProcess.ServiceController
        services = System.ServiceProcess.ServiceController.GetServices()
        Try
            For Each service In services
                If UCase(service.ServiceName) = UCase(ServiceName) Then
                    ' Blocks the form until the service reports Running; a start failure goes to
                    ' the Catch and still refreshes the list.
                    service.Start()
                    service.WaitForStatus(ServiceControllerStatus.Running)
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Không thể Start Services. Thử bấm Refresh và kiểm tra lại", "Thông báo: " & ex.Source)
        Finally
            ServiceSQL()
        End Try
    End Sub

    Private Sub cmdStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        If Me.lvwServices.SelectedItems(0).Text <> "" Then
            StartService(Me.lvwServices.SelectedItems(0).SubItems(1).Text)
        End If
        ServiceSQL()
    End Sub

    Sub RestartService(ByVal ServiceName As String)
        Dim service As System.ServiceProcess.ServiceController
        Dim services() As System.ServiceProcess.ServiceController
        services = System.ServiceProcess.ServiceController.GetServices()
        Try
            For Each service In services
                If UCase(service.ServiceName) = UCase(ServiceName) Then
                    ' The service must reach Stopped before Start is called, because Start on a
                    ' service that is not stopped throws. If Stop succeeds but Start fails, the
                    ' service is left stopped and the message is shown.
                    service.Stop()
                    service.WaitForStatus(ServiceControllerStatus.Stopped)
                    service.Start()
                    service.WaitForStatus(ServiceControllerStatus.Running)
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Không thể Restart Services.  Thử bấm Refresh All và kiểm tra lại", "Thông báo: " & ex.Source)
        Finally
            ServiceSQL()
        End Try
    End Sub

    Private Sub cmdRestart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRestart.Click
        If lvwServices.SelectedItems(0).Text <> "" Then
            RestartService(lvwServices.SelectedItems(0).SubItems(1).Text)
        End If
        ServiceSQL()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        ServiceSQL()
    End Sub

    'For checking and setting 
    Private Sub btnSetMixMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetMixMode.Click
        ' Each database handler begins with this same guard on the server name.
        strServer = cboServer.Text.Trim
        If strServer = String.Empty Then
            ShowExclamation("Bạn cần nhập tên Server SQL")
            cboServer.Focus()
            Exit Sub
        End If
        Try
            LoadConnectionString()
            Dim sqlConnection As SqlConnection = New SqlConnection(strConnectionString)

            Dim strQuery As String = "USE master" & vbCrLf
            ' xp_instance_regwrite maps the MSSQLServer path to the key of the instance it runs
            ' on. Writing LoginMode 2 selects Windows and SQL Server authentication, matching the
            ' CASE in btnCheckMixMode_Click. The engine reads this value at startup, so the
            ' service needs a restart before it applies.
            strQuery = strQuery & "EXEC master.dbo.xp_instance_regwrite N'HKEY_LOCAL_MACHINE', " & vbCrLf
            strQuery = strQuery & "N'Software\Microsoft\Microsoft SQL Server\MSSQLServer', N'LoginMode', REG_DWORD, 2" & vbCrLf
            Dim oCmd As New SqlCommand(strQuery, sqlConnection)

            ' A new connection always starts Closed, so Open always runs here. Open is where a
            ' wrong server name or missing rights fails, which jumps to the Catch.
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            Dim sqlDataReader As SqlDataReader
            ' The batch returns no rows. CloseConnection makes closing the reader also close the
            ' connection, and the Dispose calls follow.
            sqlDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
            sqlDataReader.Close()
            oCmd.Dispose()
            sqlConnection.Dispose()
            ShowInfomation("Đã Set về chế độ SQL Authentication Mode")
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    Private Sub btnEnableSA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnableSA.Click
        strServer = cboServer.Text.Trim
        If strServer = String.Empty Then
            ShowExclamation("Bạn cần nhập tên Server SQL")
            cboServer.Focus()
            Exit Sub
        End If
        Try
            LoadConnectionString()
            Dim sqlConnection As SqlConnection = New SqlConnection(strConnectionString)
            ' The generated password appears only in the success message below, so that message is
            ' where the user learns it.
            Dim strPassword As String = frmMain.PasswordGenerator()
            Dim strQuery As String = "ALTER LOGIN sa ENABLE ;" & vbCrLf
            ' Doubling single quotes keeps the password inside the T-SQL literal; for example ab'c
            ' becomes 'ab''c'. ENABLE runs first, and UNLOCK clears any lockout on sa.
            strQuery = strQuery & "ALTER LOGIN sa WITH PASSWORD = '" & strPassword.Replace("'", "''") & "' UNLOCK; " & vbCrLf
            Dim oCmd As New SqlCommand(strQuery, sqlConnection)

            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            Dim sqlDataReader As SqlDataReader
            sqlDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
            sqlDataReader.Close()
            oCmd.Dispose()
            sqlConnection.Dispose()
            ShowInfomation("Đã Enable tài khoản sa và Pass sa là: " & strPassword)
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    Private Sub btnSetPassSA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetPassSA.Click
        strServer = cboServer.Text.Trim
        If strServer = String.Empty Then
            ShowExclamation("Bạn cần nhập tên Server SQL")
            cboServer.Focus()
            Exit Sub
        End If
        ' Text that is only whitespace counts as empty and leads to the prompt in the Else branch.
        If txtPassSA.Text.Trim.ToString <> "" Then
            Try
                LoadConnectionString()
                Dim sqlConnection As SqlConnection = New SqlConnection(strConnectionString)
                ' CHECK_POLICY=OFF stops SQL Server from checking the password against Windows
                ' policy. The trimmed text is used in both the batch and the message, so leading
                ' and trailing spaces never become part of the password.
                Dim strQuery As String = "ALTER LOGIN sa WITH PASSWORD = '" & txtPassSA.Text.Trim.Replace("'", "''") & "' UNLOCK, CHECK_POLICY=OFF; " & vbCrLf
                Dim oCmd As New SqlCommand(strQuery, sqlConnection)

                If sqlConnection.State = ConnectionState.Closed Then
                    sqlConnection.Open()
                End If

                Dim sqlDataReader As SqlDataReader
                sqlDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
                sqlDataReader.Close()
                oCmd.Dispose()
                sqlConnection.Dispose()
                ShowInfomation("Đã đặt mật khẩu cho tài khoản sa là: " & txtPassSA.Text.Trim)
            Catch ex As Exception
                ShowExclamation(ex.Message)
            End Try
        Else
            ShowInfomation("Bạn chưa nhập mật khẩu sa. Hãy kiểm tra lại!")
            txtPassSA.Focus()
        End If
    End Sub

    Private Sub btnEnableTCPSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnableTCPSQL.Click
        strServer = cboServer.Text.Trim
        If strServer = String.Empty Then
            ShowExclamation("Bạn cần nhập tên Server SQL")
            cboServer.Focus()
            Exit Sub
        End If
        Try
            LoadConnectionString()
            Dim sqlConnection As SqlConnection = New SqlConnection(strConnectionString)
            Dim strQuery As String = "USE master" & vbCrLf
            ' Sets Tcp\Enabled to 1 for this instance; btnCheckTCP_Click reads the same value, and
            ' the change needs a service restart.
            strQuery = strQuery & "EXEC master.dbo.xp_instance_regwrite " & vbCrLf
            strQuery = strQuery & "N'HKEY_LOCAL_MACHINE'," & vbCrLf
            strQuery = strQuery & "N'Software\Microsoft\Microsoft SQL Server\MSSQLServer\SuperSocketNetLib\Tcp'," & vbCrLf
            strQuery = strQuery & "N'Enabled'," & vbCrLf
            strQuery = strQuery & "REG_DWORD," & vbCrLf
            strQuery = strQuery & "1" & vbCrLf
            Dim oCmd As New SqlCommand(strQuery, sqlConnection)

            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            Dim sqlDataReader As SqlDataReader
            sqlDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
            sqlDataReader.Close()
            oCmd.Dispose()
            sqlConnection.Dispose()
            ShowInfomation("Đã Enable TCP SQL")
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    Private Sub btnSetPortDynamicSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetPortDynamicSQL.Click
        strServer = cboServer.Text.Trim
        If strServer = String.Empty Then
            ShowExclamation("Bạn cần nhập tên Server SQL")
            cboServer.Focus()
            Exit Sub
        End If
        If txtPortDynamicSQL.Text.Trim.ToString <> "" Then
            Try
                LoadConnectionString()
                Dim sqlConnection As SqlConnection = New SqlConnection(strConnectionString)
                Dim strQuery As String = "DECLARE @portNo   NVARCHAR(10)" & vbCrLf
                ' Converting to Int32 and back puts only integer text into the batch; " 1433 "
                ' becomes 1433. Text such as "abc", or a number outside the Int32 range, throws
                ' and is reported by the Catch. Zero and negative numbers are accepted here.
                strQuery = strQuery & "SET @portNo = " & Convert.ToInt32(txtPortDynamicSQL.Text.Trim).ToString() & vbCrLf
                strQuery = strQuery & "EXEC master.dbo.xp_instance_regwrite" & vbCrLf
                strQuery = strQuery & "N'HKEY_LOCAL_MACHINE'," & vbCrLf
                strQuery = strQuery & "N'Software\Microsoft\Microsoft SQL Server\MSSQLServer\SuperSocketNetLib\Tcp\IpAll'," & vbCrLf
                strQuery = strQuery & "N'TcpDynamicPorts'," & vbCrLf
                strQuery = strQuery & "REG_SZ," & vbCrLf
                ' The value is stored as REG_SZ text in TcpDynamicPorts under IpAll.
                strQuery = strQuery & "@portNo" & vbCrLf
                Dim oCmd As New SqlCommand(strQuery, sqlConnection)

                If sqlConnection.State = ConnectionState.Closed Then
                    sqlConnection.Open()
                End If
                Dim sqlDataReader As SqlDataReader
                sqlDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
                sqlDataReader.Close()
                oCmd.Dispose()
                sqlConnection.Dispose()
                ShowInfomation("Đã Set TCP Port Dynamic SQL: " & txtPortDynamicSQL.Text.Trim)
            Catch ex As Exception
                ShowExclamation(ex.Message)
            End Try
        Else
            ShowInfomation("Bạn chưa nhập Port Dynamic SQL. Hãy kiểm tra lại!")
            txtPortDynamicSQL.Focus()
        End If
    End Sub


    Private Sub btnSetPortStaticSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetPortStaticSQL.Click
        strServer = cboServer.Text.Trim
        If strServer = String.Empty Then
            ShowExclamation("Bạn cần nhập tên Server SQL")
            cboServer.Focus()
            Exit Sub
        End If
        Dim intPortStatic As Integer
        ' For example "0", "-5" or "abc" fail this test, and the handler then ends with no
        ' message. When the test passes, the conversion below cannot fail.
        If Integer.TryParse(txtPortStaticSQL.Text.Trim, intPortStatic) AndAlso intPortStatic > 0 Then
            Try
                LoadConnectionString()
                Dim sqlConnection As SqlConnection = New SqlConnection(strConnectionString)
                Dim strQuery As String = "DECLARE @portNo   NVARCHAR(10)" & vbCrLf
                strQuery = strQuery & "SET @portNo = " & Convert.ToInt32(txtPortStaticSQL.Text.Trim()).ToString() & vbCrLf
                strQuery = strQuery & "EXEC master.dbo.xp_instance_regwrite" & vbCrLf
                strQuery = strQuery & "N'HKEY_LOCAL_MACHINE'," & vbCrLf
                strQuery = strQuery & "N'Software\Microsoft\Microsoft SQL Server\MSSQLServer\SuperSocketNetLib\Tcp\IpAll'," & vbCrLf
                ' Writes TcpPort, the static port value, to the same IpAll key that btnClear_Click
                ' empties and btnCheckPort_Click reads.
                strQuery = strQuery & "N'TcpPort'," & vbCrLf
                strQuery = strQuery & "REG_SZ," & vbCrLf
                strQuery = strQuery & "@portNo" & vbCrLf
                Dim oCmd As New SqlCommand(strQuery, sqlConnection)
                If sqlConnection.State = ConnectionState.Closed Then
                    sqlConnection.Open()
                End If
                Dim sqlDataReader As SqlDataReader
                sqlDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
                sqlDataReader.Close()
                oCmd.Dispose()
                sqlConnection.Dispose()
                ShowInfomation("Đã Set TCP Port Static SQL: " & txtPortStaticSQL.Text.Trim)
            Catch ex As Exception
                ShowExclamation(ex.Message)
            End Try
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        strServer = cboServer.Text.Trim
        If strServer = String.Empty Then
            ShowExclamation("Bạn cần nhập tên Server SQL")
            cboServer.Focus()
            Exit Sub
        End If
        Try
            LoadConnectionString()
            Dim sqlConnection As SqlConnection = New SqlConnection(strConnectionString)
            Dim strQuery As String = "DECLARE       @portNo   NVARCHAR(10)" & vbCrLf
            ' Writing an empty string to TcpPort clears the static port; TcpDynamicPorts is left
            ' unchanged.
            strQuery = strQuery & "SET @portNo = '' " & vbCrLf
            strQuery = strQuery & "EXEC master.dbo.xp_instance_regwrite" & vbCrLf
            strQuery = strQuery & "N'HKEY_LOCAL_MACHINE'," & vbCrLf
            strQuery = strQuery & "N'Software\Microsoft\Microsoft SQL Server\MSSQLServer\SuperSocketNetLib\Tcp\IpAll'," & vbCrLf
            strQuery = strQuery & "N'TcpPort'," & vbCrLf
            strQuery = strQuery & "REG_SZ," & vbCrLf
            strQuery = strQuery & "@portNo" & vbCrLf
            Dim oCmd As New SqlCommand(strQuery, sqlConnection)

            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            Dim sqlDataReader As SqlDataReader
            sqlDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
            sqlDataReader.Close()
            oCmd.Dispose()
            sqlConnection.Dispose()
            ShowInfomation("Đã Clear TCP Port Static SQL")
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    Private Sub btnCheckPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckPort.Click
        Dim strPortDynamicSQL As String = ""
        Dim strPortStaticSQL As String = ""
        strServer = cboServer.Text.Trim
        If strServer = String.Empty Then
            ShowExclamation("Bạn cần nhập tên Server SQL")
            cboServer.Focus()
            Exit Sub
        End If
        Try
            LoadConnectionString()


            ' Check Port Dynamic
            Dim sqlConnectionPortDynamicSQL As SqlConnection = New SqlConnection(strConnectionString)
            ' xp_instance_regread returns the value through an OUTPUT variable, and the final
            ' SELECT turns it into a single row; the loop keeps the last row read.
            Dim strQueryPortDynamicSQL As String = "DECLARE  @portNo   NVARCHAR(10)" & vbCrLf
            strQueryPortDynamicSQL = strQueryPortDynamicSQL & "EXEC   master.dbo.xp_instance_regread" & vbCrLf
            strQueryPortDynamicSQL = strQueryPortDynamicSQL & "@rootkey = N'HKEY_LOCAL_MACHINE'," & vbCrLf
            strQueryPortDynamicSQL = strQueryPortDynamicSQL & "@key = N'Software\Microsoft\Microsoft SQL Server\MSSQLServer\SuperSocketNetLib\Tcp\IpAll'," & vbCrLf
            strQueryPortDynamicSQL = strQueryPortDynamicSQL & "@value_name = N'TcpDynamicPorts'," & vbCrLf
            strQueryPortDynamicSQL = strQueryPortDynamicSQL & "@value = @portNo OUTPUT" & vbCrLf
            strQueryPortDynamicSQL = strQueryPortDynamicSQL & "SELECT @portNo AS DynamicPort " & vbCrLf
            Dim oCmdPortDynamicSQL As New SqlCommand(strQueryPortDynamicSQL, sqlConnectionPortDynamicSQL)
            If sqlConnectionPortDynamicSQL.State = ConnectionState.Closed Then
                sqlConnectionPortDynamicSQL.Open()
            End If
            Dim sqlDataReaderPortDynamicSQL As SqlDataReader
            sqlDataReaderPortDynamicSQL = oCmdPortDynamicSQL.ExecuteReader(CommandBehavior.CloseConnection)
            strPortDynamicSQL = String.Empty
            Do While (sqlDataReaderPortDynamicSQL.Read)
                ' If the value is NULL, DBNull.ToString gives an empty string, so the line reads
                ' "- TCP Dynamic Ports: " with nothing after it.
                strPortDynamicSQL = "- TCP Dynamic Ports: " & sqlDataReaderPortDynamicSQL.Item("DynamicPort").ToString
            Loop
            sqlDataReaderPortDynamicSQL.Close()
            oCmdPortDynamicSQL.Dispose()
            sqlConnectionPortDynamicSQL.Dispose()
            ' End check Port Dynamic 

            ' Start Check Port Static
            Dim sqlConnectionPortStaticSQL As SqlConnection = New SqlConnection(strConnectionString)
            Dim strQueryPortStaticSQL As String = "DECLARE  @portNoStatic   NVARCHAR(10)" & vbCrLf
            strQueryPortStaticSQL = strQueryPortStaticSQL & "EXEC   master.dbo.xp_instance_regread" & vbCrLf
            strQueryPortStaticSQL = strQueryPortStaticSQL & "@rootkey = N'HKEY_LOCAL_MACHINE'," & vbCrLf
            strQueryPortStaticSQL = strQueryPortStaticSQL & "@key = N'Software\Microsoft\Microsoft SQL Server\MSSQLServer\SuperSocketNetLib\Tcp\IpAll'," & vbCrLf
            strQueryPortStaticSQL = strQueryPortStaticSQL & "@value_name = N'TcpPort'," & vbCrLf
            strQueryPortStaticSQL = strQueryPortStaticSQL & "@value = @portNoStatic OUTPUT" & vbCrLf
            strQueryPortStaticSQL = strQueryPortStaticSQL & "SELECT @portNoStatic AS StaticPort " & vbCrLf
            Dim oCmdPortStaticSQL As New SqlCommand(strQueryPortStaticSQL, sqlConnectionPortStaticSQL)
            If sqlConnectionPortStaticSQL.State = ConnectionState.Closed Then
                sqlConnectionPortStaticSQL.Open()
            End If
            Dim sqlDataReaderPortStaticSQL As SqlDataReader
            sqlDataReaderPortStaticSQL = oCmdPortStaticSQL.ExecuteReader(CommandBehavior.CloseConnection)
            strPortStaticSQL = String.Empty
            Do While (sqlDataReaderPortStaticSQL.Read)
                ' As with the dynamic port, a NULL or cleared TcpPort shows as an empty value
                ' after the label.
                strPortStaticSQL = "- TCP Static Port: " & sqlDataReaderPortStaticSQL.Item("StaticPort").ToString
            Loop
            sqlDataReaderPortStaticSQL.Close()
            oCmdPortStaticSQL.Dispose()
            sqlConnectionPortStaticSQL.Dispose()
            ' End check Port Static

            ShowInfomation(strPortDynamicSQL & vbCrLf & strPortStaticSQL)
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    Private Sub chkServicesSQL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkServicesSQL.CheckedChanged
        If Me.chkServicesSQL.Checked Then
            ' These substrings select instance services (MSSQL$…), the default instance
            ' (MSSQLSERVER) and any name containing "SQLB".
            strSQLServiceName1 = "MSSQL$"
            strSQLServiceName2 = "MSSQLSERVER"
            strSQLServiceName3 = "SQLB"
        Else
            ' Every string contains the empty string, so unchecking the box lists all services on
            ' the machine.
            strSQLServiceName1 = ""
            strSQLServiceName2 = ""
            strSQLServiceName3 = ""
        End If
        ' Rebuilds the list at once so it matches the new filters.
        ServiceSQL()
    End Sub

    Private Sub btnCheckTCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckTCP.Click
        strServer = cboServer.Text.Trim
        If strServer = String.Empty Then
            ShowExclamation("Bạn cần nhập tên Server SQL")
            cboServer.Focus()
            Exit Sub
        End If
        Try
            LoadConnectionString()
            Dim sqlConnection As SqlConnection = New SqlConnection(strConnectionString)
            Dim strQuery As String = "DECLARE @enableValue INT" & vbCrLf
            strQuery = strQuery & "EXEC   master.dbo.xp_instance_regread" & vbCrLf
            strQuery = strQuery & "@rootkey = N'HKEY_LOCAL_MACHINE'," & vbCrLf
            ' Reads Tcp\Enabled, the value written by btnEnableTCPSQL_Click.
            strQuery = strQuery & "@key = N'Software\Microsoft\Microsoft SQL Server\MSSQLServer\SuperSocketNetLib\Tcp'," & vbCrLf
            strQuery = strQuery & "@value_name = N'Enabled'," & vbCrLf
            strQuery = strQuery & "@value = @enableValue OUTPUT" & vbCrLf
            strQuery = strQuery & "SELECT @enableValue AS EnableValue01 " & vbCrLf

            Dim oCmd As New SqlCommand(strQuery, sqlConnection)
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            Dim sqlDataReader As SqlDataReader
            sqlDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim strTCPStatus As String = String.Empty
            Dim strTCPState As String = String.Empty
            Do While (sqlDataReader.Read)
                ' A value of 1 shows Enable, and any other number, including 0, shows Disable. If
                ' the read returns NULL, Convert.ToInt32 on DBNull throws, and the Catch reports
                ' that message instead.
                If Convert.ToInt32(sqlDataReader.Item("EnableValue01")) = 1 Then
                    strTCPState = "Enable"
                Else
                    strTCPState = "Disable"
                End If
                strTCPStatus = "- TCP SQL: " & strTCPState
            Loop
            sqlDataReader.Close()
            oCmd.Dispose()
            sqlConnection.Dispose()
            ShowInfomation(strTCPStatus)
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    Private Sub btnCheckMixMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckMixMode.Click
        strServer = cboServer.Text.Trim
        If strServer = String.Empty Then
            ShowExclamation("Bạn cần nhập tên Server SQL")
            cboServer.Focus()
            Exit Sub
        End If
        Try
            LoadConnectionString()
            Dim sqlConnection As SqlConnection = New SqlConnection(strConnectionString)
            ' To return in numeric form
            Dim strQuery As String = "DECLARE @AuthenticationMode INT" & vbCrLf
            strQuery = strQuery & "EXEC master.dbo.xp_instance_regread " & vbCrLf
            strQuery = strQuery & "N'HKEY_LOCAL_MACHINE'," & vbCrLf
            strQuery = strQuery & "N'Software\Microsoft\Microsoft SQL Server\MSSQLServer'," & vbCrLf
            ' Reads LoginMode, the value written by btnSetMixMode_Click, into the INT variable.
            strQuery = strQuery & "N'LoginMode', @AuthenticationMode OUTPUT" & vbCrLf
            ' To Return in string form
            strQuery = strQuery & "SELECT CASE @AuthenticationMode" & vbCrLf
            ' Maps 1 and 2 to readable names. A NULL value matches no WHEN, so it falls to ELSE
            ' and shows 'Unknown'.
            strQuery = strQuery & "WHEN 1 THEN 'Windows Authentication'" & vbCrLf
            strQuery = strQuery & "WHEN 2 THEN 'Windows and SQL Server Authentication'" & vbCrLf
            strQuery = strQuery & "ELSE 'Unknown'" & vbCrLf
            strQuery = strQuery & "END as AuthenMode" & vbCrLf

            Dim oCmd As New SqlCommand(strQuery, sqlConnection)
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            Dim sqlDataReader As SqlDataReader
            sqlDataReader = oCmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim strAuthenticationMode As String = String.Empty
            Do While (sqlDataReader.Read)
                ' The batch returns one row, so this holds that row's text, or stays empty if no
                ' row is read.
                strAuthenticationMode = "- Authentication Mode: " & sqlDataReader.Item("AuthenMode").ToString
            Loop
            sqlDataReader.Close()
            oCmd.Dispose()
            sqlConnection.Dispose()
            ShowInfomation(strAuthenticationMode)
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closing the form leaves every service and registry change in place.
        Me.Close()
    End Sub
End Class
