' Works out which installer file or download link each setup choice on the main form uses, and
' runs the unattended SQL Server 2000 install. Radio buttons and the .NET combo box write the
' chosen installer path into strFileDownloaded and mirror it into a text box. The SQL 2000 install
' runs in three steps: InstallSQL2000 starts the bgInstallSQL2000 worker, DoWork fills in an
' answer file and runs setup silently, and RunWorkerCompleted starts the service and closes the
' form. eSQLVersion, the instance name and strAddUser must be set before InstallSQL2000 is called.
Imports System.IO
Imports System.Windows.Forms
Imports System.Management

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Download links for each .NET choice. They are not assigned here; GetLinkDownloadDotnet only
    ''' copies the one matching the combo text into strLinkDownload.
    ''' </summary>
    Dim strDotnet20Link As String
    Dim strDotnet35Link As String
    Dim strDotnet40Link As String
    Dim strDotnet45Link As String
    Dim strDotnet452Link As String
    Dim strDotnet46Link As String
    Dim strDotnet462Link As String
    Dim strDotnet47Link As String
    ''' <summary>
    ''' The 3.5 links come in Windows 8, 8.1 and 10 pairs, one per architecture, and are picked by
    ''' currentVersionWindows.
    ''' </summary>
    Dim strDotnet35_8_x86Link, strDotnet35_8_x64Link As String
    Dim strDotnet35_81_x64Link, strDotnet35_81_x86Link As String
    Dim strDotnet35_10_x64Link, strDotnet35_10_x86Link As String

    ''' <summary>
    ''' Installer file names are joined to strUpdateDirectoty with a backslash to form full paths,
    ''' for example "C:\U" and "a.exe" give "C:\U\a.exe".
    ''' </summary>
    Dim strSQL2014x86FileName As String
    Dim strSQL2014x64FileName As String
    Dim strSQL2008RTMx86FileName As String
    Dim strSQL2008RTMx64FileName As String
    Dim strSQL2008SP1x86FileName As String
    Dim strSQL2008SP1x64FileName As String
    Dim strSQL2008SP2x86FileName As String
    Dim strSQL2008SP2x64FileName As String

    Dim strSQL2005SP2FileName As String
    Dim strSQL2005SP3FileName As String
    Dim strSQL2005SP4FileName As String

    Dim strStudio2008x86FileName As String
    Dim strStudio2008x64FileName As String
    Dim strStudio2005x86FileName As String
    Dim strStudio2005x64FileName As String
    ''' <summary>
    ''' Base folder for every SQL and Studio installer path and for the SQL 2000 answer-file
    ''' templates.
    ''' </summary>
    Dim strUpdateDirectoty As String
    ''' <summary>
    ''' Path of the installer currently chosen. The radio handlers and GetLinkDownloadDotnet
    ''' overwrite it, and many handlers copy it into txtSetupFile or read it from txtDotnetFile.
    ''' </summary>
    Dim strFileDownloaded As String
    Dim strLinkDownload As String
    ''' <summary>
    ''' Selects which answer-file template and setup program DoWork uses. rdSQL2014_CheckedChanged
    ''' sets it to SQL2014.
    ''' </summary>
    Dim eSQLVersion As SQLVersion
    ''' <summary>
    ''' Argument string passed to osql after the SQL 2000 service is started.
    ''' </summary>
    Dim strAddUser As String
    ''' <summary>
    ''' Generated fresh for each run in DoWork and written into the answer file as the password
    ''' line.
    ''' </summary>
    Dim strPassword As String
#Region "Install SQL Server"
    ''' <summary>
    ''' Shows a marquee bar before the worker starts; RunWorkerCompleted puts the bar back to Blocks
    ''' and hides it.
    ''' </summary>
    Private Sub InstallSQL2000()
        ProgressBar.Style = ProgressBarStyle.Marquee
        ProgressBar.Visible = True
        bgInstallSQL2000.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. Any exception is caught here and shown, so RunWorkerCompleted
    ''' still runs afterwards.
    ''' </summary>
    Private Sub bgInstallSQL2000_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgInstallSQL2000.DoWork
        Try
            '* Đọc file configuration setup: setup.iss
            Dim fileName As String = String.Empty
            ' Generated before the template is read so the same value goes into the answer file.
            strPassword = PasswordGenerator()
            Dim fileSetup As String = String.Empty
            ' For any other eSQLVersion fileName stays empty, File.Exists returns False, and
            ' nothing is written or run.
            If eSQLVersion = SQLVersion.SQL2000 Then
                ' Example: instance "SALES" reads the template sqlcst.iss and writes
                ' SQLServer2000\SALES.iss, so each instance gets its own answer file next to the
                ' template.
                fileName = strUpdateDirectoty & "\SQLServer2000\sqlcst.iss"
                fileSetup = strUpdateDirectoty + "\SQLServer2000\" & cboInstanceName.Text & ".iss"
            ElseIf eSQLVersion = SQLVersion.SQL2000SP4 Then
                fileName = strUpdateDirectoty & "\SQL2KSP4\setup.iss"
                fileSetup = strUpdateDirectoty + "\SQL2KSP4\" & cboInstanceName.Text & ".iss"
            End If
            ' The whole template is loaded into memory and edited as one string with exact text
            ' replacements. Any marker the template does not contain is left as it is.
            Dim fileNameContent As String = String.Empty
            If IO.File.Exists(fileName) Then
                Dim reader As StreamReader = New StreamReader(fileName)
                fileNameContent = reader.ReadToEnd
                reader.Close()

                ' Fills the product key field by replacing the masked key text in the template.
                fileNameContent = fileNameContent.Replace("XXXXX-XXXXX-XXXXX-XXXXX-XXXXX", "YOUR-PRODUCT-KEY")
                ' The default instance name in the template is replaced with the typed instance.
                fileNameContent = fileNameContent.Replace("InstanceName=MSSQLSERVER", "InstanceName=" + cboInstanceName.Text)
                ' LoginMode -1 becomes 2, and a password line is inserted right after it with the
                ' generated password in single quotes.
                fileNameContent = fileNameContent.Replace("LoginMode=-1", "LoginMode=2" & vbCrLf & "szPwd='" & strPassword + "'")
                ' A blank collation is given a fixed Latin1 case-insensitive, accent-sensitive
                ' collation.
                fileNameContent = fileNameContent.Replace("collation_name=' '", "collation_name='SQL_Latin1_General_CP1_CI_AS'")
                '* Tạo file cấu hình mới: *.iss
                Dim writer As StreamWriter = New StreamWriter(fileSetup)
                ' The writer is flushed and closed before setup starts so the setup program reads
                ' the complete file.
                writer.WriteLine(fileNameContent)
                writer.Flush()
                writer.Close()
                ' SQL 2000 runs the program named in txtSetupFile. SP4 runs a fixed setupsql.exe
                ' under the SP4 folder. Both get -S for silent mode and -f1 with the answer file.
                If eSQLVersion = SQLVersion.SQL2000 Then
                    If chkSQLRunWithSystem.Checked Then
                        ' When the option is checked, setup is launched through PsExec.exe from
                        ' the installer folder with -s -i, which runs it as the local system
                        ' account on the interactive desktop.
                        Dim strPsExec As String = System.Environment.CurrentDirectory & "\DRAMEVIA Installer\PsExec.exe"
                        ' WaitForExit blocks the worker until setup finishes, so the answer file
                        ' is not deleted while setup still needs it.
                        System.Diagnostics.Process.Start(strPsExec, " -s -i """ & txtSetupFile.Text & """ -S -f1 """ & fileSetup & """").WaitForExit()
                    Else
                        System.Diagnostics.Process.Start(txtSetupFile.Text, "-S -f1 """ & fileSetup & """").WaitForExit()
                    End If
                ElseIf eSQLVersion = SQLVersion.SQL2000SP4 Then
                    ' The SP4 setup path is fixed relative to strUpdateDirectoty; txtSetupFile is
                    ' ignored for this version.
                    Dim strSetupPath = strUpdateDirectoty & "\SQL2KSP4\x86\setup\setupsql.exe"
                    If chkSQLRunWithSystem.Checked Then
                        Dim strPsExec As String = System.Environment.CurrentDirectory & "\DRAMEVIA Installer\PsExec.exe"
                        System.Diagnostics.Process.Start(strPsExec, " -s -i """ & strSetupPath & """ -S -f1 """ & fileSetup & """").WaitForExit()
                    Else
                        System.Diagnostics.Process.Start(strSetupPath, "-S -f1 """ & fileSetup & """").WaitForExit()
                    End If
                End If
                ' The answer file holds the sa password, so it is removed once setup has run.
                IO.File.Delete(fileSetup)
            End If
        Catch ex As Exception
            CommonFunction.ShowExclamation(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork returns, including when no setup was run.
    ''' </summary>
    Private Sub bgInstallSQL2000_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgInstallSQL2000.RunWorkerCompleted
        Try
            ' The service name is MSSQL$ plus the instance, e.g. "SALES" gives "MSSQL$SALES".
            ' Quotes are stripped so the name stays one quoted argument. sc is waited on, so osql
            ' and the check below find the service started.
            System.Diagnostics.Process.Start("sc ", "start ""MSSQL$" & cboInstanceName.Text.Replace("""", "") & """").WaitForExit()
            ' osql is started without waiting, so the success check below does not depend on it
            ' finishing.
            System.Diagnostics.Process.Start("osql ", strAddUser)
            lblRunning.Visible = False
            ProgressBar.Style = ProgressBarStyle.Blocks
            ProgressBar.Visible = False
            ' The service check uses the same MSSQL$ prefix as the sc call. The form closes
            ' whether or not the check passes; the message only appears when it passes.
            If CommonFunction.CheckServicesStart("MSSQL$" + cboInstanceName.Text) Then
                ' The message says the installation succeeded.
                CommonFunction.ShowInfomation("Cài đặt thành công.")
            End If
            Me.Close()
        Catch ex As Exception
            CommonFunction.ShowExclamation(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' CheckedChanged also fires when a button is unchecked. The Checked test makes only the newly
    ''' selected service pack set the path.
    ''' </summary>
    Private Sub rdSP2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSP2.CheckedChanged
        If rdSP2.Checked Then
            strFileDownloaded = strUpdateDirectoty + "\" + strSQL2005SP2FileName
            txtSetupFile.Text = strFileDownloaded
        End If
    End Sub
    Private Sub rdSP3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSP3.CheckedChanged
        If rdSP3.Checked Then
            strFileDownloaded = strUpdateDirectoty + "\" + strSQL2005SP3FileName
            txtSetupFile.Text = strFileDownloaded
        End If
    End Sub
    Private Sub rdSP4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSP4.CheckedChanged
        If rdSP4.Checked Then
            strFileDownloaded = strUpdateDirectoty + "\" + strSQL2005SP4FileName
            txtSetupFile.Text = strFileDownloaded
        End If
    End Sub
#End Region
    ''' <summary>
    ''' The selected path goes only into txtProgramFile; strFileDownloaded is not changed here.
    ''' </summary>
    Private Sub btnBrowseProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseProgram.Click
        Try
            Dim openFilerDialog As OpenFileDialog = New OpenFileDialog
            openFilerDialog.Filter = "Setup file (*.exe, *.msi)|*.exe;*.msi"
            ' Both sides of And are evaluated. The path is taken only on OK and when the dialog's
            ' CheckFileExists setting is True.
            If (openFilerDialog.ShowDialog() = Windows.Forms.DialogResult.OK And openFilerDialog.CheckFileExists) Then
                txtProgramFile.Text = openFilerDialog.FileName
            End If
        Catch ex As Exception
            CommonFunction.ShowExclamation(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The label text is built on every tab change, but only the tab at index 2 updates the label
    ''' and the .NET list.
    ''' </summary>
    Private Sub tabMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        Dim strResult As String = ""
        If _Info.OSIs64Bit Then
            ' Example: "Microsoft Windows 7 Professional" on 64-bit with "Service Pack 1" gives
            ' "Windows 7 Professional (64-Bit) Service Pack 1", and " (6-1)" is added below.
            strResult = _Info.OSFullName.Replace("Microsoft ", "").Trim() + " (64-Bit) " + _Info.OSServicePack
        Else
            strResult = _Info.OSFullName.Replace("Microsoft ", "").Trim() + " (32-Bit) " + _Info.OSServicePack
        End If
        Try
            If tabMain.SelectedIndex = 2 Then
                Dim version = clsOSVersionInfo.Version
                ' The list offered depends on major and minor version. Versions not matched here
                ' leave the label and the list unchanged.
                Select Case version.Major
                    ' Minor versions 1 and 2 get the same three choices. Neither sets
                    ' currentVersionWindows, so a 3.5 choice uses whatever value it already holds.
                    Case 5
                        If version.Minor = 1 Then '* Windows XP
                            Me.lblWindows.Text = strResult & " (" & version.Major & "-" & version.Minor & ")"
                            With cboDotnet
                                .Items.Clear()
                                .Items.Add("Dotnet 2.0")
                                .Items.Add("Dotnet 3.5")
                                .Items.Add("Dotnet 4.0")
                            End With
                        ElseIf version.Minor = 2 Then
                            Me.lblWindows.Text = strResult & " (" & version.Major & "-" & version.Minor & ")"
                            With cboDotnet
                                .Items.Clear()
                                .Items.Add("Dotnet 2.0")
                                .Items.Add("Dotnet 3.5")
                                .Items.Add("Dotnet 4.0")
                            End With
                        End If
                    ' Minor 0 and 1 leave currentVersionWindows and the file controls unchanged.
                    Case 6
                        Select Case version.Minor
                            Case 0
                                Me.lblWindows.Text = strResult & " (" & version.Major & "-" & version.Minor & ")"
                                With cboDotnet
                                    .Items.Clear()
                                    .Items.Add("Dotnet 4.0")
                                    .Items.Add("Dotnet 4.5")
                                    .Items.Add("Dotnet 4.6")
                                End With
                            Case 1
                                Me.lblWindows.Text = strResult & " (" & version.Major & "-" & version.Minor & ")"
                                With cboDotnet
                                    .Items.Clear()
                                    .Items.Add("Dotnet 4.0")
                                    .Items.Add("Dotnet 4.5")
                                    .Items.Add("Dotnet 4.5.2")
                                    .Items.Add("Dotnet 4.6")
                                    .Items.Add("Dotnet 4.6.2")
                                    .Items.Add("Dotnet 4.7")
                                End With
                            Case 2 '* Windows Server 2012
                                Me.lblWindows.Text = strResult & " (" & version.Major & "-" & version.Minor & ")"
                                With cboDotnet
                                    .Items.Clear()
                                    .Items.Add("Dotnet 3.5")
                                    .Items.Add("Dotnet 4.5.2")
                                    .Items.Add("Dotnet 4.6")
                                    .Items.Add("Dotnet 4.6.2")
                                    .Items.Add("Dotnet 4.7")
                                End With
                                ' On 6.2 and 6.3 the file box and browse button are disabled, so
                                ' the installer path comes only from GetLinkDownloadDotnet.
                                Me.txtDotnetFile.Enabled = False
                                Me.btnBrowseDotnet.Enabled = False
                                ' IIf evaluates both branches and returns Object. The chosen value
                                ' decides which 3.5 package GetLinkDownloadDotnet picks.
                                currentVersionWindows = IIf(is64BitOperatingSystem, VersionWindow.Win8x64, VersionWindow.Win8x86)
                            Case 3 '* Windows Server 2012 R2
                                Me.lblWindows.Text = strResult & " (" & version.Major & "-" & version.Minor & ")"
                                With cboDotnet
                                    .Items.Clear()
                                    .Items.Add("Dotnet 3.5")
                                    .Items.Add("Dotnet 4.6")
                                    .Items.Add("Dotnet 4.6.2")
                                    .Items.Add("Dotnet 4.7")
                                End With
                                Me.txtDotnetFile.Enabled = False
                                Me.btnBrowseDotnet.Enabled = False
                                currentVersionWindows = IIf(is64BitOperatingSystem, VersionWindow.Win81x64, VersionWindow.Win81x86)
                        End Select
                    ' Major 10 sets currentVersionWindows but, unlike 6.2 and 6.3, leaves the file
                    ' box and browse button enabled.
                    Case 10 '* Windows 10
                        Me.lblWindows.Text = strResult & " (" & version.Major & "-" & version.Minor & ")"
                        With cboDotnet
                            .Items.Clear()
                            .Items.Add("Dotnet 3.5")
                            .Items.Add("Dotnet 4.7")
                        End With
                        '* Tự động thiết lập version của Windows 10 / 2016 là 32bit / 64bit
                        currentVersionWindows = IIf(is64BitOperatingSystem, VersionWindow.Win10x64, VersionWindow.Win10x86)
                End Select
                version = Nothing
            End If
        Catch ex As Exception
            CommonFunction.ShowExclamation(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Maps the combo text to a local installer under "DRAMEVIA Installer" in the current directory,
    ''' plus its download link. The strings must match the items added in
    ''' tabMain_SelectedIndexChanged exactly. Unknown text, or a 3.5 choice with no matching
    ''' currentVersionWindows case, leaves both the text box and strLinkDownload unchanged.
    ''' </summary>
    Private Sub GetLinkDownloadDotnet()
        Dim strDotnetVersion = cboDotnet.Text
        ' "Dotnet 2.0 SP1" is also accepted, although the tab handler never adds that text. Both
        ' strings map to the same installer.
        If strDotnetVersion = "Dotnet 2.0 SP1" OrElse strDotnetVersion = "Dotnet 2.0" Then
            txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\NetFx20SP1_x86.exe"
            strLinkDownload = strDotnet20Link
        ElseIf strDotnetVersion = "Dotnet 3.5" Then
            ' The 3.5 package is chosen by currentVersionWindows rather than by the combo text.
            ' Windows 8, 8.1 and 10 get zip files, and VistaAnd7 gets the standalone exe.
            Select Case currentVersionWindows
                Case VersionWindow.Win8x64
                    txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\Dotnet35_8_x64Link.zip"
                    strLinkDownload = strDotnet35_8_x64Link
                Case VersionWindow.Win8x86
                    txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\Dotnet35_8_x86Link.zip"
                    strLinkDownload = strDotnet35_8_x86Link

                Case VersionWindow.Win81x86
                    txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\Dotnet35_81_x86Link.zip"
                    strLinkDownload = strDotnet35_81_x86Link
                Case VersionWindow.Win81x64
                    txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\Dotnet35_81_x64Link.zip"
                    strLinkDownload = strDotnet35_81_x64Link

                Case VersionWindow.Win10x86
                    txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\Dotnet35_10_x86Link.zip"
                    strLinkDownload = strDotnet35_10_x86Link
                Case VersionWindow.Win10x64
                    txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\Dotnet35_10_x64Link.zip"
                    strLinkDownload = strDotnet35_10_x64Link

                Case VersionWindow.VistaAnd7
                    txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\dotnetfx35.exe"
                    strLinkDownload = strDotnet35Link
            End Select
        ElseIf strDotnetVersion = "Dotnet 4.0" Then
            txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\dotNetFx40_Full_x86_x64.exe"
            strLinkDownload = strDotnet40Link
        ElseIf strDotnetVersion = "Dotnet 4.5" Then
            txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\dotnetfx45_full_x86_x64.exe"
            strLinkDownload = strDotnet45Link
        ElseIf strDotnetVersion = "Dotnet 4.5.2" Then

            txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\DP452-KB2901907-x86-x64-AllOS-ENU.exe"
            strLinkDownload = strDotnet452Link
        ElseIf strDotnetVersion = "Dotnet 4.6" Then
            txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\DP46-KB3045557-x86-x64-AllOS-ENU.exe"
            strLinkDownload = strDotnet46Link
        ElseIf strDotnetVersion = "Dotnet 4.6.2" Then
            txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\NDP462-KB3151800-x86-x64-AllOS-ENU.exe"
            strLinkDownload = strDotnet462Link
        ElseIf strDotnetVersion = "Dotnet 4.7" Then
            txtDotnetFile.Text = Environment.CurrentDirectory + "\DRAMEVIA Installer\NDP47-KB3186497-x86-x64-AllOS-ENU.exe"
            strLinkDownload = strDotnet47Link
        End If
        ' This copy runs even when nothing matched, so strFileDownloaded then takes whatever the
        ' text box already held, such as a path the user browsed to.
        strFileDownloaded = txtDotnetFile.Text
    End Sub
    ''' <summary>
    ''' Every change of the combo selection recomputes the path and the link; any exception is shown
    ''' rather than thrown.
    ''' </summary>
    Private Sub cboDotnet_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDotnet.SelectedIndexChanged
        Try
            GetLinkDownloadDotnet()
        Catch ex As Exception
            CommonFunction.ShowExclamation(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only .exe files are offered. The chosen path goes into txtDotnetFile but not into
    ''' strFileDownloaded until GetLinkDownloadDotnet runs again.
    ''' </summary>
    Private Sub btnBrowseDotnet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDotnet.Click
        Try
            Try
                Dim openFilerDialog As OpenFileDialog = New OpenFileDialog
                openFilerDialog.Filter = "Setup file (*.exe)|*.exe"
                If (openFilerDialog.ShowDialog() = Windows.Forms.DialogResult.OK And openFilerDialog.CheckFileExists) Then
                    txtDotnetFile.Text = openFilerDialog.FileName
                End If
            Catch ex As Exception
                CommonFunction.ShowExclamation(ex.Message)
            End Try
        Catch ex As Exception
            CommonFunction.ShowExclamation(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' This does not test rdSQL1x86.Checked, so it also runs when x86 is unchecked. Later checks
    ''' override earlier ones in this order: Studio, then SQL 2008, then SQL 2014. Example: with
    ''' Studio 2005 and SQL 2014 both checked, the path ends as the SQL 2014 x86 file.
    ''' </summary>
    Private Sub rdSQL1x86_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSQL1x86.CheckedChanged
        If rdStudio2005.Checked Then
            strFileDownloaded = strUpdateDirectoty + "\" + strStudio2005x86FileName
        ElseIf rdStudio2008.Checked Then
            strFileDownloaded = strUpdateDirectoty + "\" + strStudio2008x86FileName
        End If
        ' Under SQL 2008, only the checked release (RTM, SP1 or SP2) picks the file. If none is
        ' checked, the Studio path or the earlier value stays.
        If rdSQL2008.Checked Then
            If rd2K8RTM.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008RTMx86FileName
            ElseIf rd2K8SP1.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008SP1x86FileName
            ElseIf rd2K8SP2.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008SP2x86FileName
            End If
        End If
        If rdSQL2014.Checked Then
            strFileDownloaded = strUpdateDirectoty + "\" + strSQL2014x86FileName
        End If
        ' If no product is checked, the previous strFileDownloaded is shown unchanged.
        txtSetupFile.Text = strFileDownloaded
    End Sub
    ''' <summary>
    ''' Mirrors the x86 handler with the x64 file names and the same override order.
    ''' </summary>
    Private Sub rdSQL1x64_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSQL1x64.CheckedChanged
        If rdStudio2005.Checked Then
            strFileDownloaded = strUpdateDirectoty + "\" + strStudio2005x64FileName
        ElseIf rdStudio2008.Checked Then
            strFileDownloaded = strUpdateDirectoty + "\" + strStudio2008x64FileName
        End If
        If rdSQL2008.Checked Then
            If rd2K8RTM.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008RTMx64FileName
            ElseIf rd2K8SP1.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008SP1x64FileName
            ElseIf rd2K8SP2.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008SP2x64FileName
            End If
        End If
        If rdSQL2014.Checked Then
            strFileDownloaded = strUpdateDirectoty + "\" + strSQL2014x64FileName
        End If
        txtSetupFile.Text = strFileDownloaded
    End Sub
    ''' <summary>
    ''' This also listens to both architecture buttons. When rd2K8RTM or SQL 2008 is not checked, it
    ''' rewrites txtSetupFile with whatever strFileDownloaded already holds. The SP1 and SP2
    ''' handlers below behave the same way.
    ''' </summary>
    Private Sub rd2K8RTM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSQL1x86.CheckedChanged, rdSQL1x64.CheckedChanged, rd2K8RTM.CheckedChanged
        ' Both conditions must hold, so selecting RTM while another SQL version is chosen leaves
        ' the path unchanged.
        If rd2K8RTM.Checked AndAlso rdSQL2008.Checked Then
            If rdSQL1x86.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008RTMx86FileName
            ElseIf rdSQL1x64.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008RTMx64FileName
            End If
        End If
        txtSetupFile.Text = strFileDownloaded
    End Sub
    Private Sub rd2K8SP1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSQL1x86.CheckedChanged, rdSQL1x64.CheckedChanged, rd2K8SP1.CheckedChanged
        If rd2K8SP1.Checked AndAlso rdSQL2008.Checked Then
            ' The x86 test comes first; the x64 file is used only when x86 is not checked.
            If rdSQL1x86.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008SP1x86FileName
            ElseIf rdSQL1x64.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008SP1x64FileName
            End If
        End If
        txtSetupFile.Text = strFileDownloaded
    End Sub
    Private Sub rd2K8SP2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSQL1x86.CheckedChanged, rdSQL1x64.CheckedChanged, rd2K8SP2.CheckedChanged
        If rd2K8SP2.Checked AndAlso rdSQL2008.Checked Then
            If rdSQL1x86.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008SP2x86FileName
            ElseIf rdSQL1x64.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2008SP2x64FileName
            End If
        End If
        txtSetupFile.Text = strFileDownloaded
    End Sub
    ''' <summary>
    ''' Clears the system-account option for Studio 2005. The path is set in strFileDownloaded but
    ''' not copied into txtSetupFile here.
    ''' </summary>
    Private Sub rdStudio2005_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdStudio2005.CheckedChanged
        chkStudioRunWithSystem.Checked = False
        ' On a 32-bit OS x86 is forced. On 64-bit the current architecture choice is kept, and if
        ' neither is checked the path stays as it was.
        If is64BitOperatingSystem Then
            If rdStudiox64.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strStudio2005x64FileName
            ElseIf rdStudiox86.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strStudio2005x86FileName
            End If
        Else
            rdStudiox86.Checked = True
            strFileDownloaded = strUpdateDirectoty + "\" + strStudio2005x86FileName
        End If
    End Sub
    ''' <summary>
    ''' Same as the 2005 handler with the 2008 file names, except that it checks the option to run
    ''' as the system account.
    ''' </summary>
    Private Sub rdStudio2008_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdStudio2008.CheckedChanged
        chkStudioRunWithSystem.Checked = True
        If is64BitOperatingSystem Then
            If rdStudiox64.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strStudio2008x64FileName
            ElseIf rdStudiox86.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strStudio2008x86FileName
            End If
        Else
            rdStudiox86.Checked = True
            strFileDownloaded = strUpdateDirectoty + "\" + strStudio2008x86FileName
        End If
    End Sub
    Private Sub btnSysteminfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSysteminfo.Click
        ' Opens the default instance of the form without blocking, so this form stays usable.
        frmSystem.Show()
    End Sub
    Private Sub btnSQLConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSQLConfig.Click
        frmSQLConfig.Show()
    End Sub

    ''' <summary>
    ''' Sets eSQLVersion only when checked. DoWork builds an answer file only for SQL2000 and
    ''' SQL2000SP4, so this value leads to no SQL 2000 setup run.
    ''' </summary>
    Private Sub rdSQL2014_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSQL2014.CheckedChanged
        If rdSQL2014.Checked Then
            eSQLVersion = SQLVersion.SQL2014
            If rdSQL1x86.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2014x86FileName
            ElseIf rdSQL1x64.Checked Then
                strFileDownloaded = strUpdateDirectoty + "\" + strSQL2014x64FileName
            End If
        End If
        ' Runs on uncheck as well, then just shows the current strFileDownloaded.
        txtSetupFile.Text = strFileDownloaded
    End Sub
End Class
