''' <summary>
''' Each install runs through the main window's own controls against the update server stand-in
''' and the Windows-program stand-ins, whose calls the stand-in log records.
''' </summary>
Public Class InstallTests

    ''' <summary>
    ''' Mono can't start a command line that holds an odd number of single quotes, and the generated
    ''' sa password may hold one; such a start is tried again, with a new password.
    ''' </summary>
    Private Shared Sub InstallInstance(ByVal strProduct As String, ByVal version As Func(Of frmMain, RadioButton), ByVal strInstance As String)
        For attempt As Integer = 1 To 10
            Dim frm = WorkFolder.OpenMain()
            frm.lstProduct.SelectedItem = strProduct
            version(frm).Checked = True
            frm.cboInstanceName.Text = strInstance
            Try
                frm.btnInstall.PerformClick()
                Assert.True(frm.IsDisposed)
                Return
            Catch ex As ComponentModel.Win32Exception
                frm.Dispose()
            End Try
        Next
    End Sub

    Private Shared Function OpenTab(ByVal index As Integer) As frmMain
        Dim frm = WorkFolder.OpenMain()
        frm.tabMain.SelectedIndex = index
        Return frm
    End Function

    <Fact>
    Public Sub SqlInstallDownloadsPackageRunsSetupThenCreatesProductLogin()
        Using w As New WorkFolder
            InstallInstance("DRAMEVIA SME.NET 2021", Function(f) f.rdSQL2014, "SMEDATA")
            Assert.True(File.Exists(Path.Combine(w.Folder, "DRAMEVIA Installer", "SQLEXPR_x64_ENU.exe")))
            Assert.Contains("SQLEXPR_x64_ENU /q" & vbLf, w.Log)
            Assert.Matches("setup /QS /ACTION=Install .*/INSTANCENAME=SMEDATA .*/SECURITYMODE=SQL /SAPWD=\S+ /TCPENABLED=1", w.Log)
            Assert.Contains("sqlcmd -S .SMEDATA -Q EXEC sp_addlogin 'MISASME2021'", w.LogWith("sqlcmd"))
        End Using
    End Sub

    <Fact>
    Public Sub MsdeInstallExtractsPackageStartsServiceAndCreatesLoginWithOsql()
        Using w As New WorkFolder
            InstallInstance("DRAMEVIA SME 7.9", Function(f) f.rdMSDE, "SME79")
            Assert.Contains("ExtractFile ", w.Log)
            Assert.Matches("setup /qb InstanceName=SME79 DisableNetworkProtocols=0 .*SAPWD=\S+", w.Log)
            Assert.Contains("sc start MSSQL$SME79", w.LogWith("sc start"))
            Assert.Contains("osql -E -S .SME79 -Q EXEC sp_addlogin 'MISASME79'", w.LogWith("osql"))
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
