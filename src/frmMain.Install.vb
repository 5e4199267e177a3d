Imports System.ServiceProcess
Imports System.Management
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.OleDb
Imports System.Net
Imports System.Threading
Imports System.Data.Sql
Imports System.Windows

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Install SQL Studio "
    Private Sub InstallStudio()
        If SetupPrerequisites() Then
            If (Me.tabMain.SelectedIndex = 1 And Me.rdStudio2005.Checked) Or (Me.tabMain.SelectedIndex = 0 And Not Me.rdSQL2008.Checked) Then
                lblRunning.Text = "Installing Studio..."
                If is64BitOperatingSystem Then
                    If Me.rdStudiox64.Checked Then
                        Dim pStudiox64 As System.Diagnostics.Process = System.Diagnostics.Process.Start(Me.strUpdateDirectoty & "\" & strStudio2005x64FileName, " /qb addlocal=all")
                        pStudiox64.WaitForExit()
                    ElseIf Me.rdStudiox86.Checked Then
                        Dim pStudiox86 As System.Diagnostics.Process = System.Diagnostics.Process.Start(Me.strUpdateDirectoty & "\" & strStudio2005x86FileName, " /qb addlocal=all")
                        pStudiox86.WaitForExit()
                    End If
                Else
                    Dim pStudiox86 As System.Diagnostics.Process = System.Diagnostics.Process.Start(Me.strUpdateDirectoty & "\" & strStudio2005x86FileName, " /qb addlocal=all")
                    pStudiox86.WaitForExit()
                End If
            End If

            If (Me.tabMain.SelectedIndex = 1 And Me.rdStudio2008.Checked) Or (Me.tabMain.SelectedIndex = 0 And Me.rdSQL2008.Checked) Then
                lblRunning.Text = "Installing Studio..."
                If is64BitOperatingSystem Then
                    If Me.rdStudiox64.Checked Then
                        If Me.chkStudioRunWithSystem.Checked Then
                            Dim strPath = System.Environment.CurrentDirectory & "\DRAMEVIA Installer\PsExec.exe"
                            System.Diagnostics.Process.Start(strPath, " -s -i """ & Me.strUpdateDirectoty & "\" & strStudio2008x64FileName & """ /QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /IACCEPTSQLSERVERLICENSETERMS /FEATURES=SSMS /HIDECONSOLE").WaitForExit()
                        Else
                            Dim pStudiox64 As System.Diagnostics.Process = System.Diagnostics.Process.Start(Me.strUpdateDirectoty & "\" & strStudio2008x64FileName, "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /IACCEPTSQLSERVERLICENSETERMS /FEATURES=SSMS /HIDECONSOLE")
                            pStudiox64.WaitForExit()
                        End If
                    ElseIf Me.rdStudiox86.Checked Then
                        If Me.chkStudioRunWithSystem.Checked Then
                            Dim strPath = System.Environment.CurrentDirectory & "\DRAMEVIA Installer\PsExec.exe"
                            System.Diagnostics.Process.Start(strPath, " -s -i """ & Me.strUpdateDirectoty & "\" & strStudio2008x86FileName & """ /QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /IACCEPTSQLSERVERLICENSETERMS /FEATURES=SSMS /HIDECONSOLE").WaitForExit()
                        Else
                            Dim pStudiox64 As System.Diagnostics.Process = System.Diagnostics.Process.Start(Me.strUpdateDirectoty & "\" & strStudio2008x64FileName, "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /IACCEPTSQLSERVERLICENSETERMS /FEATURES=SSMS /HIDECONSOLE")
                            pStudiox64.WaitForExit()
                        End If
                    End If
                Else
                    rdStudiox86.Checked = True
                    If Me.chkStudioRunWithSystem.Checked Then
                        Dim strPath = System.Environment.CurrentDirectory & "\DRAMEVIA Installer\PsExec.exe"
                        System.Diagnostics.Process.Start(strPath, " -s -i """ & Me.strUpdateDirectoty & "\" & strStudio2008x86FileName & """ /QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /IACCEPTSQLSERVERLICENSETERMS /FEATURES=SSMS /HIDECONSOLE").WaitForExit()
                    Else
                        Dim pStudiox86 As System.Diagnostics.Process = System.Diagnostics.Process.Start(Me.strUpdateDirectoty & "\" & strStudio2008x86FileName, "/QS /ACTION=Install /SkipRules=PerfMonCounterNotCorruptedCheck RebootRequiredCheck FacetPowerShellCheck AclPermissionsFacet /IACCEPTSQLSERVERLICENSETERMS /FEATURES=SSMS /HIDECONSOLE")
                        pStudiox86.WaitForExit()
                    End If
                End If
            End If
        End If
    End Sub

#End Region

    Private Sub SetStatusControl(ByVal bInstalling As Boolean)
        Dim c As Control
        For Each c In Me.Controls
            If Not TypeOf c Is Label Then
                c.Enabled = Not bInstalling
            End If
        Next
    End Sub

    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click
        If Not ValidateData() Then Exit Sub
        SetStatusControl(True)
        If Not System.IO.Directory.Exists(Me.strUpdateDirectoty) Then System.IO.Directory.CreateDirectory(Me.strUpdateDirectoty)
        If chkDotnetRunWithSystem.Checked Or chkSQLRunWithSystem.Checked Or chkStudioRunWithSystem.Checked Or tabMain.SelectedIndex = 3 Then
            Dim strPsExec As String = strUpdateDirectoty & "\PsExec.exe"
            If Not System.IO.File.Exists(strPsExec) Then
                strLinkDownload = strPsExecLink
                DownloadFile(strLinkDownload, strPsExec)
            End If
        End If
        Select Case tabMain.SelectedIndex
            Case 0
                If rdMSDE.Checked Then
                    strLinkDownload = strMSDELink
                ElseIf rdSQL2000.Checked Then
                    strLinkDownload = strSQL2000Link
                ElseIf rdSQL2005.Checked Then
                    If rdSP2.Checked Then
                        strLinkDownload = strSQL2005SP2Link
                    ElseIf rdSP3.Checked Then
                        strLinkDownload = strSQL2005SP3Link
                    ElseIf rdSP4.Checked Then
                        strLinkDownload = strSQL2005SP4Link

                    End If

                ElseIf rdSQL2008.Checked Then
                    If is64BitOperatingSystem Then
                        If rdSQL1x64.Checked Then
                            If rd2K8RTM.Checked Then
                                strLinkDownload = strSQL2008x64RTMLink
                            ElseIf rd2K8SP1.Checked Then
                                strLinkDownload = strSQL2008x64SP1Link
                            ElseIf rd2K8SP2.Checked Then
                                strLinkDownload = strSQL2008x64SP2Link
                            End If
                        ElseIf rdSQL1x86.Checked Then
                            If rd2K8RTM.Checked Then
                                strLinkDownload = strSQL2008x86RTMLink
                            ElseIf rd2K8SP1.Checked Then
                                strLinkDownload = strSQL2008x86SP1Link
                            ElseIf rd2K8SP2.Checked Then
                                strLinkDownload = strSQL2008x86SP2Link
                            End If
                        End If

                    Else

                        If rd2K8RTM.Checked Then
                            strLinkDownload = strSQL2008x86RTMLink
                        ElseIf rd2K8SP1.Checked Then
                            strLinkDownload = strSQL2008x86SP1Link
                        ElseIf rd2K8SP2.Checked Then
                            strLinkDownload = strSQL2008x86SP2Link
                        End If

                    End If

                ElseIf rdSQL2014.Checked Then

                    If is64BitOperatingSystem Then
                        If rdSQL1x64.Checked Then
                            strLinkDownload = strSQL2014SP2x64Link
                        ElseIf rdSQL1x86.Checked Then
                            strLinkDownload = strSQL2014SP2x86Link

                        End If
                    Else
                        strLinkDownload = strSQL2014SP2x86Link
                    End If
                End If

                'download SQL server installer
                If Not txtSetupFile.Text = String.Empty AndAlso Not System.IO.File.Exists(txtSetupFile.Text) Then
                    eDownload = DownloadEnum.SQL
                    lblRunning.Text = "Download SQL..."
                    isThreadRunning = True
                    DownloadAsync(strLinkDownload, strFileDownloaded)
                    While isThreadRunning
                        Application.DoEvents()
                    End While
                End If
                'Giai nen file
                If (New FileInfo(strFileDownloaded).Extension = ".zip") Then ExtractFile(strFileDownloaded)

                'Install sql
                InstallSQL()

                If chkInstallStudio.Checked Then
                    DownloadStudio()
                    InstallStudio()
                End If

                If CommonFunction.CheckServicesStart("MSSQL$" & cboInstanceName.Text) Then
                    Dim frm As New frmPassword
                    frm.txtPassword.Text = strPassword
                    frm.ShowDialog()
                End If

            Case 1
                DownloadStudio()
                'Cai studio
                InstallStudio()
                ShowInfomation("Cài đặt thành công.")
            Case 2
                If (txtDotnetFile.Text = String.Empty OrElse Not System.IO.File.Exists(txtDotnetFile.Text)) Then
                    GetLinkDownloadDotnet()
                    'Download  
                    eDownload = DownloadEnum.Dotnet
                    lblRunning.Text = "Download Dotnet..."
                    isThreadRunning = True
                    DownloadAsync(strLinkDownload, strFileDownloaded)
                    While isThreadRunning
                        Application.DoEvents()
                    End While
                End If
                'Giai nen file
                If (New FileInfo(strFileDownloaded).Extension = ".zip") Then ExtractFile(strFileDownloaded)
                'Cai dotnet
                InstallDotnet()

            Case 3
                System.Diagnostics.Process.Start(System.Environment.CurrentDirectory & "\DRAMEVIA Installer\PsExec.exe", " -s -i """ & txtProgramFile.text & """").WaitForExit()
            Case 4
                System.Diagnostics.Process.Start("certutil.exe", "-generateSSTFromWU roots.sst").WaitForExit()
                System.Diagnostics.Process.Start("certutil.exe", "-addstore Root roots.sst").WaitForExit()
                If System.IO.File.Exists("roots.sst") Then System.IO.File.Delete("roots.sst")
                ShowInfomation("Cài đặt thành công.")
        End Select


        If Not bgInstallSQL2000.IsBusy Then Me.Close()
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = Me.Text & " " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()

        strUpdateDirectoty = System.Environment.CurrentDirectory & "\DRAMEVIA Installer"
        Dim strUpdateFolder As String = System.Environment.CurrentDirectory & "\Update" & Microsoft.VisualBasic.DateAndTime.Now.ToString("yyyyMMdd")
        If System.IO.Directory.Exists(strUpdateFolder) Then System.IO.Directory.Delete(strUpdateFolder, True)
        If is64BitOperatingSystem Then

            rdSQL1x64.Checked = True
            rdStudiox64.Checked = True
        Else
            rdSQL1x86.Checked = True
            rdStudiox86.Checked = True
            rdSQL1x64.Visible = False
            rdStudiox64.Visible = False
        End If

    End Sub


    Private Sub frmMain_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Dim clsUpdate As New LiveUpdate()
            With clsUpdate
                .ZipFileName = "DRAMEVIA SQL Installer.zip"
                .ExeFileName = "DRAMEVIA Installer.exe"
                .URL = strUrlUpdate
                If .deployupdate() Then
                    Me.Close()
                End If
            End With
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub


    Public Sub DownloadFileAsync(ByVal URL As String, ByVal targetFile As String)
        Try
            If CheckInternetConnection() Then
                Dim WebClient As New WebClient()
                Dim proxy As IWebProxy = WebRequest.DefaultWebProxy()
                proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
                WebClient.Proxy = proxy

                AddHandler WebClient.DownloadFileCompleted, AddressOf DownloadCompleted
                AddHandler WebClient.DownloadProgressChanged, AddressOf ProgressChanged
                lblDownload.Visible = True
                WebClient.DownloadFileAsync(New Uri(URL), targetFile
                )
            Else
                ShowExclamation("Không kết nối được server download, vui lòng kiểm tra lại.")
            End If
        Catch ex As Exception
            ShowExclamation(ex.Message)

        End Try

    End Sub

    Public Sub DownloadFile(ByVal URL As String, ByVal targetFile As String)
        Try
            If CheckInternetConnection() Then
                Dim WebClient As New WebClient()
                Dim proxy As IWebProxy = WebRequest.DefaultWebProxy()
                proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
                WebClient.Proxy = proxy
                WebClient.DownloadFile(New Uri(URL), targetFile)
            Else
                ShowExclamation("Không kết nối được Internet, vui lòng kiểm tra lại.")
            End If
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try

    End Sub

    Private Sub ProgressChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
        Try
            Dim bytesIn As Double = Double.Parse(e.BytesReceived.ToString())
            Dim totalBytes As Double = Double.Parse(e.TotalBytesToReceive.ToString())
            Dim percentage As Double = bytesIn / totalBytes * 100

            ProgressBar.Value = Integer.Parse(Math.Truncate(percentage).ToString())

            lblDownload.Text = ProgressBar.Value.ToString() & "% " & "(" & Math.Truncate(bytesIn / 1024 / 1024).ToString() & " MB" & " / " & Math.Truncate(totalBytes / 1024 / 1024).ToString() & " MB)"
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    Private Sub DownloadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        Try
            ProgressBar.Visible = False
            lblRunning.Visible = False
            lblDownload.Visible = False

            If Not strFileDownloaded = String.Empty And System.IO.File.Exists(strFileDownloaded) Then
                Dim fi As New FileInfo(strFileDownloaded)
                If fi.Extension = ".zip" Then
                    ExtractFile(strFileDownloaded)
                End If
            End If
            isThreadRunning = False

        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try

    End Sub

#Region "Studio"

    Private Sub DownloadStudio()

        lblRunning.Text = "Download Studio..."
        lblRunning.Visible = True
        eDownload = DownloadEnum.Studio

        If (Me.tabMain.SelectedIndex = 1 And Me.rdStudio2005.Checked) Or (Me.tabMain.SelectedIndex = 0 And Not Me.rdSQL2008.Checked) Then
            If is64BitOperatingSystem Then
                If rdStudiox64.Checked Then
                    If Not System.IO.File.Exists(strUpdateDirectoty & "\" & strStudio2005x64FileName) Then
                        isThreadRunning = True
                        DownloadAsync(strStudio2005x64Link, strUpdateDirectoty & "\" & strStudio2005x64FileName)
                        While isThreadRunning
                            Application.DoEvents()
                        End While
                    End If
                ElseIf rdStudiox86.Checked Then
                    If Not System.IO.File.Exists(strUpdateDirectoty & "\" & strStudio2005x86FileName) Then
                        isThreadRunning = True
                        DownloadAsync(strStudio2005x86Link, strUpdateDirectoty & "\" & strStudio2005x86FileName)
                        While isThreadRunning
                            Application.DoEvents()
                        End While
                    End If
                End If
                strFileDownloaded = strUpdateDirectoty & "\" & strStudio2005x64FileName

            Else

                Me.rdStudiox86.Checked = True
                rdStudiox64.Visible = False
                If Not System.IO.File.Exists(strUpdateDirectoty & "\" & strStudio2005x86FileName) Then
                    isThreadRunning = True
                    DownloadAsync(strStudio2005x86Link, strUpdateDirectoty & "\" & strStudio2005x86FileName)
                    While isThreadRunning
                        Application.DoEvents()
                    End While
                End If
                strFileDownloaded = strUpdateDirectoty & "\" & strStudio2005x86FileName

            End If
        ElseIf (Me.tabMain.SelectedIndex = 1 And Me.rdStudio2008.Checked) Or (Me.tabMain.SelectedIndex = 0 And Me.rdSQL2008.Checked) Then
            If (is64BitOperatingSystem) Then
                Me.chkStudioRunWithSystem.Checked = True
            Else
                Me.chkStudioRunWithSystem.Checked = True
            End If
            If rdStudiox64.Checked Then
                Me.chkStudioRunWithSystem.Checked = True
                If Not System.IO.File.Exists(strUpdateDirectoty & "\" & strStudio2008x64FileName) Then
                    isThreadRunning = True
                    DownloadAsync(strStudio2008x64Link, strUpdateDirectoty & "\" & strStudio2008x64FileName)
                    While isThreadRunning
                        Application.DoEvents()
                    End While
                End If
            ElseIf rdStudiox86.Checked Then
                Me.chkStudioRunWithSystem.Checked = True
                If Not System.IO.File.Exists(strUpdateDirectoty & "\" & strStudio2008x86FileName) Then
                    isThreadRunning = True
                    DownloadAsync(strStudio2008x86Link, strUpdateDirectoty & "\" & strStudio2008x86FileName)
                    While isThreadRunning
                        Application.DoEvents()
                    End While
                End If
            End If
            strFileDownloaded = strUpdateDirectoty & "\" & strStudio2008x64FileName

        Else
            If is64BitOperatingSystem Then
                rdStudiox86.Checked = True
                rdStudiox64.Visible = False
                If Not System.IO.File.Exists(strUpdateDirectoty & "\" & strStudio2008x86FileName) Then
                    isThreadRunning = True
                    DownloadAsync(strStudio2008x86Link, strUpdateDirectoty & "\" & strStudio2008x86FileName)
                    While isThreadRunning
                        Application.DoEvents()
                    End While
                End If
                strFileDownloaded = strUpdateDirectoty & "\" & strStudio2008x86FileName
            End If

        End If

        Me.txtSetupFile.Text = strFileDownloaded
    End Sub

#End Region
    Public Sub ExtractFile(ByVal strFile As String)
        If Not System.IO.Directory.Exists(strFile.Split("."c)(0)) Then
            CommonFunction.DownloadFile(strUrlUpdate & "/LiveUpdate/Ionic.Zip.dll", strUpdateDirectoty & "\Ionic.Zip.dll", True)
            CommonFunction.DownloadFile(strUrlUpdate & "/LiveUpdate/ExtractFile.exe", strUpdateDirectoty & "\ExtractFile.exe", True)
            Dim start As New ProcessStartInfo
            start.FileName = strUpdateDirectoty & "\ExtractFile.exe"
            start.Arguments = strFile.Replace(" ", "_")
            Dim p As System.Diagnostics.Process = System.Diagnostics.Process.Start(start)
            p.WaitForExit()
            System.Threading.Thread.Sleep(1000)
            System.IO.File.Delete(strUpdateDirectoty & "\Ionic.Zip.dll")
            System.IO.File.Delete(strUpdateDirectoty & "\ExtractFile.exe")
        End If

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlg As New OpenFileDialog()
        dlg.Filter = "Setup file *.exe|*.exe"
        If dlg.ShowDialog() = DialogResult.OK AndAlso Not dlg.FileName = String.Empty Then
            txtSetupFile.Text = dlg.FileName
        End If
    End Sub

    Private Sub rdMSDE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdMSDE.CheckedChanged
        strFileDownloaded = strUpdateDirectoty & "\" & strMSDEFileName
        txtSetupFile.Text = strUpdateDirectoty & "\" & "MSDE\setup.exe"
        If rdMSDE.Checked Then
            eSQLVersion = SQLVersion.MSDE
        End If

    End Sub

    Private Sub rdSQL2000_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSQL2000.CheckedChanged
        strFileDownloaded = strUpdateDirectoty & "\" & strSQL2000FileName
        txtSetupFile.Text = strUpdateDirectoty & "\SQLServer2000\x86\setup\setupsql.exe"

        If rdSQL2000.Checked Then
            eSQLVersion = SQLVersion.SQL2000

        End If

    End Sub

    Private Sub rdSQL2005_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSQL2005.CheckedChanged
        strFileDownloaded = strUpdateDirectoty & "\" & strSQL2005SP2FileName
        txtSetupFile.Text = strFileDownloaded

        pn2K8SP.Visible = False
        pnSQL1_SP.Visible = True

        If rdSQL2005.Checked Then
            eSQLVersion = SQLVersion.SQL2005
            If lstProduct.Text = "DRAMEVIA CUKCUK" Then
                rdSP4.Checked = True
            Else
                rdSP2.Checked = True
            End If
        End If
        rdSP2.Visible = rdSQL2005.Checked
        rdSP3.Visible = rdSQL2005.Checked
        rdSP4.Visible = rdSQL2005.Checked

    End Sub

    Private Sub rdSQL2008_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSQL2008.CheckedChanged
        pn2K8SP.Visible = True
        pnSQL1_SP.Visible = False
        If rdSQL2008.Checked Then
            eSQLVersion = SQLVersion.SQL2008
            If lstProduct.Text = "DRAMEVIA AMIS ACT" Then
                rd2K8SP2.Checked = True
            Else
                rd2K8SP1.Checked = True
            End If
        End If
        If is64BitOperatingSystem Then
            rdStudiox64.Checked = True
            strFileDownloaded = strUpdateDirectoty & "\" & strSQL2008SP2x64FileName
        Else
            rdStudiox86.Checked = True
            strFileDownloaded = strUpdateDirectoty & "\" & strSQL2008SP2x86FileName
        End If
        txtSetupFile.Text = strFileDownloaded

        rd2K8RTM.Visible = rdSQL2008.Checked
        rd2K8SP1.Visible = rdSQL2008.Checked
        rd2K8SP2.Visible = rdSQL2008.Checked
    End Sub


    Public Function InternalCheckIsWow64() As Boolean
        If (Environment.OSVersion.Version.Major = 5 AndAlso Environment.OSVersion.Version.Minor >= 1) OrElse _
            Environment.OSVersion.Version.Major >= 6 Then
            Using p As Process = Process.GetCurrentProcess()
                Dim retVal As Boolean
                If Not IsWow64Process(p.Handle, retVal) Then
                    Return False
                End If
                Return retVal
            End Using
        Else
            Return False
        End If
    End Function

    Private Sub bgLoadInstanceName_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgLoadInstanceName.DoWork
        Try
            Dim instance As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance
            Dim table As DataTable = instance.GetDataSources()
            For Each row As DataRow In table.Rows
                If row("ServerName") IsNot DBNull.Value AndAlso row("InstanceName") IsNot DBNull.Value AndAlso System.Environment.MachineName.Equals(row("ServerName").ToString()) Then
                    Select Case eSQLVersion
                        Case SQLVersion.SQL2008
                            If row("Version").ToString.StartsWith("10.") Then lstInstanceName.Add(row("InstanceName").ToString)
                        Case SQLVersion.SQL2005
                            If row("Version").ToString.StartsWith("9.") AndAlso row("Version").ToString < "9.00.3042.00" Then lstInstanceName.Add(row("InstanceName").ToString)
                        Case Else
                            If row("Version").ToString.StartsWith("8.") Then lstInstanceName.Add(row("InstanceName").ToString)
                    End Select
                End If
            Next
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    Private Sub frmMain_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ShowAbout()
        e.Cancel = True
    End Sub

    Private Sub ShowAbout()
        Dim frm As New frmAbout
        If frm.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            Me.Close()
        End If
    End Sub

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.F1 Then
                ShowAbout()
            End If
        Catch ex As Exception
            ShowExclamation(ex.Message)
        End Try
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Windows.Forms.Keys.F1
                ShowAbout()
                Return True
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function

End Class
