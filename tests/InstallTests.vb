Imports System.Text.RegularExpressions

''' <summary>
''' Each install runs through the main window's own controls against the update server stand-in
''' and the Windows-program stand-ins, whose calls the stand-in log records.
''' </summary>
Public Class InstallTests

    Private Shared Function OpenTab(ByVal index As Integer) As frmMain
        Dim frm = WorkFolder.OpenMain()
        frm.tabMain.SelectedIndex = index
        Return frm
    End Function

    <Fact>
    Public Sub SqlInstallRunsSetupCreatesLoginShowsSaPasswordThenRefusesSameName()
        Using w As New WorkFolder
            Dim strName As String = w.InstallInstance("DRAMEVIA SME.NET 2021", Function(f) f.rdSQL2014, "SMEDATA")
            Assert.True(File.Exists(Path.Combine(w.Folder, "DRAMEVIA Installer", "SQLEXPR_x64_ENU.exe")))
            Assert.Contains("SQLEXPR_x64_ENU /q" & vbLf, w.Log)
            Dim setup As Match = Regex.Match(w.Log, "setup /QS /ACTION=Install .*/INSTANCENAME=" & strName & " .*/SECURITYMODE=SQL /SAPWD=(\S+) /TCPENABLED=1.*")
            Assert.True(setup.Success)
            Assert.Single(Regex.Matches(setup.Value, "/ERRORREPORTING="))
            Assert.Equal({setup.Groups(1).Value}, w.Messages)
            Assert.Contains("sqlcmd -S ." & strName & " -Q EXEC sp_addlogin 'MISASME2021'", w.LogWith("sqlcmd -S ." & strName))

            w.Messages.Clear()
            Dim strLog As String = w.Log
            Dim frm = WorkFolder.OpenMain()
            frm.lstProduct.SelectedItem = "DRAMEVIA SME.NET 2021"
            frm.rdSQL2014.Checked = True
            frm.cboInstanceName.Text = strName
            frm.btnInstall.PerformClick()
            Assert.Equal({"InstanceName này đã tồn tại."}, w.Messages)
            Assert.Equal(strLog, w.Log)
            Assert.True(frm.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' With no sqlcmd on PATH the instance has no product login, and the user is told.
    ''' </summary>
    <Fact>
    Public Sub SqlInstallReportsLoginToolThatCannotStart()
        Dim strPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", String.Join(":", strPath.Split(":"c).Where(Function(p) Not p.EndsWith("stubs/out/path"))))
        Try
            Using w As New WorkFolder
                w.InstallInstance("DRAMEVIA SME.NET 2021", Function(f) f.rdSQL2014, "NOTOOL")
                Assert.Equal(2, w.Messages.Count)
                Assert.Equal(New ComponentModel.Win32Exception(2).Message, w.Messages(0))
            End Using
        Finally
            Environment.SetEnvironmentVariable("PATH", strPath)
        End Try
    End Sub

    <Fact>
    Public Sub Sql2005InstallRunsServicePackSetupThenCreatesProductLogin()
        Using w As New WorkFolder
            Dim strName As String = w.InstallInstance("DRAMEVIA CUKCUK", Function(f) f.rdSQL2005, "CUKCUK")
            Assert.Contains("SQL2005SP4 /qb addlocal=SQL_Engine,SQL_Data_Files,SQL_Replication InstanceName=" & strName & " ", w.Log)
            Assert.Contains("sqlcmd -S ." & strName & " -Q EXEC sp_addlogin 'MISACUKCUKVN'", w.LogWith("sqlcmd -S ." & strName))
        End Using
    End Sub

    ''' <summary>
    ''' The window stays open while setupsql runs, and closes once the service is started and the
    ''' login made.
    ''' </summary>
    <Fact>
    Public Sub Sql2000InstallRunsSetupWithAnswerFileThenStartsServiceCreatesLoginAndCloses()
        Using w As New WorkFolder
            Dim frm = WorkFolder.OpenMain()
            frm.lstProduct.SelectedItem = "DRAMEVIA SME 7.9"
            frm.rdSQL2000.Checked = True
            frm.cboInstanceName.Text = "SME2000"
            frm.btnInstall.PerformClick()
            Dim bClosedAtOnce As Boolean = frm.IsDisposed
            For i As Integer = 1 To 300
                If frm.IsDisposed AndAlso Not frm.bgInstallSQL2000.IsBusy Then Exit For
                WorkFolder.Pump()
            Next
            Assert.False(bClosedAtOnce)
            Assert.True(frm.IsDisposed)
            Assert.Matches("setupsql -S -f1 .*SQLServer2000.SME2000\.iss", w.Log)
            Assert.Contains("InstanceName=SME2000" & vbCrLf & "[DlgSQLSecurity-0]" & vbCrLf & "LoginMode=2" & vbCrLf & "szPwd='", w.Log)
            Assert.False(File.Exists(Path.Combine(w.Folder, "DRAMEVIA Installer", "SQLServer2000", "SME2000.iss")))
            Assert.Contains("sc start MSSQL$SME2000" & vbLf & "osql -E -S .SME2000 -Q EXEC sp_addlogin 'MISASME79'", w.LogWith("osql"))
            Assert.Equal({"Cài đặt thành công."}, w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub MsdeInstallExtractsPackageStartsServiceAndCreatesLoginWithOsql()
        Using w As New WorkFolder
            Dim strName As String = w.InstallInstance("DRAMEVIA SME 7.9", Function(f) f.rdMSDE, "SME79")
            Assert.Contains("ExtractFile ", w.Log)
            ' sc has started the service before osql runs, so the sa password window shows.
            Assert.Matches("setup /qb InstanceName=" & strName & " DisableNetworkProtocols=0 .*SAPWD=" & Regex.Escape(Assert.Single(w.Messages)) & vbLf, w.Log)
            Assert.Contains("sc start MSSQL$" & strName & vbLf & "osql -E -S ." & strName & " -Q EXEC sp_addlogin 'MISASME79'", w.LogWith("osql -E -S ." & strName))
        End Using
    End Sub

    <Fact>
    Public Sub StudioInstallDownloadsAndRunsStudioSetup()
        Using w As New WorkFolder
            Dim frm = OpenTab(1)
            frm.rdStudio2005.Checked = True
            frm.btnInstall.PerformClick()
            Assert.Contains("Studio2005x64 /qb addlocal=all", w.Log)
            Assert.Equal({"Cài đặt thành công."}, w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Studio2008WithBoxUntickedDownloadsPsExecAndRunsSetupThroughIt()
        Using w As New WorkFolder
            Dim frm = OpenTab(1)
            frm.rdStudio2008.Checked = True
            frm.chkStudioRunWithSystem.Checked = False
            frm.btnInstall.PerformClick()
            Assert.True(File.Exists(Path.Combine(w.Folder, "DRAMEVIA Installer", "PsExec.exe")))
            Assert.Matches("PsExec -s -i .*Studio2008x64\.exe /QS /ACTION=Install", w.Log)
            Assert.Contains("Studio2008x64 /QS /ACTION=Install", w.Log)
            Assert.Equal({"Cài đặt thành công."}, w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DotnetInstallDownloadsAndRunsChosenRuntime()
        Using w As New WorkFolder
            Dim frm = OpenTab(2)
            frm.cboDotnet.SelectedIndex = frm.cboDotnet.Items.Count - 1
            Dim strSetup As String = Path.GetFileNameWithoutExtension(frm.txtDotnetFile.Text.Replace("\", "/"))
            frm.btnInstall.PerformClick()
            Assert.Contains(strSetup & " /passive /norestart", w.Log)
            Assert.Equal({"Cài đặt thành công."}, w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ChosenProgramRunsThroughPsExec()
        Using w As New WorkFolder
            Dim strProgram As String = Path.Combine(w.Folder, "myprogram.exe")
            File.Copy(Path.Combine(WorkFolder.UpdateServerFolder, "dotnetfx35.exe"), strProgram)
            Dim frm = OpenTab(3)
            frm.txtProgramFile.Text = strProgram
            frm.btnInstall.PerformClick()
            Assert.Contains("PsExec -s -i " & strProgram, w.Log)
            Assert.Contains("myprogram " & vbLf, w.Log)
        End Using
    End Sub

    <Fact>
    Public Sub RootCertificatesInstallRunsCertutilAndRemovesFile()
        Using w As New WorkFolder
            Dim frm = OpenTab(4)
            frm.btnInstall.PerformClick()
            Assert.Contains("certutil -generateSSTFromWU roots.sst" & vbLf & "certutil -addstore Root roots.sst", w.Log)
            Assert.False(File.Exists(Path.Combine(w.Folder, "roots.sst")))
            Assert.Equal({"Cài đặt thành công."}, w.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Mono here hands no document to an opener, so opening the help file ends in Win32Exception.
    ''' </summary>
    <Fact>
    Public Sub AboutHelpDownloadsHelpFile()
        Using w As New WorkFolder
            Dim frm As New frmAbout
            frm.Show()
            Assert.Equal("Tải về Help", frm.btnHelp.Text)
            Assert.Throws(Of ComponentModel.Win32Exception)(Sub() frm.btnHelp.PerformClick())
            Assert.True(File.Exists(Path.Combine(w.Folder, "DRAMEVIA Installer.chm")))
            Assert.Equal("Help", frm.btnHelp.Text)
        End Using
    End Sub
End Class
