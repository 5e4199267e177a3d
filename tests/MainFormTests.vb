Imports Microsoft.Win32
Imports System.Reflection

Public Class MainFormTests

    <Fact>
    Public Sub InstallRefusesIncompleteOrTakenInstanceBeforeAnythingRuns()
        Const strKey As String = "SOFTWARE\Wow6432Node\Microsoft\Microsoft SQL Server\Instance Names\SQL"
        Registry.LocalMachine.CreateSubKey(strKey).SetValue("TAKEN", "MSSQL.1")
        Try
            Using w As New WorkFolder
                Dim frm = WorkFolder.OpenMain()
                Dim steps As New List(Of Action) From {
                    Sub() frm.lstProduct.SelectedItem = "DRAMEVIA SME.NET 2021",
                    Sub() frm.rdSQL2014.Checked = True,
                    Sub() frm.cboInstanceName.Text = "MY SQL",
                    Sub() frm.cboInstanceName.Text = "TAKEN",
                    Sub()
                    End Sub}
                For Each [step] In steps
                    frm.btnInstall.PerformClick()
                    [step]()
                Next
                Assert.Equal({"Bạn cần chọn 1 phần mềm.", "Bạn cần chọn 1 version SQL.", "Bạn cần nhập InstanceName.",
                              "InstanceName không được chứa khoảng trắng.", "InstanceName này đã tồn tại."}, w.Messages)
                Assert.False(Directory.Exists(Path.Combine(w.Folder, "DRAMEVIA Installer")))
                Assert.Equal("", w.Log)
                Assert.True(frm.Visible)
            End Using
        Finally
            Registry.LocalMachine.OpenSubKey(strKey, True).DeleteValue("TAKEN")
        End Try
    End Sub

    ''' <summary>
    ''' On a machine named like its user, Yes to the warning closes the window before any install.
    ''' </summary>
    <Fact>
    Public Sub InstallStopsWhenUserRenamesMachineNamedLikeUser()
        Using w As New WorkFolder With {.Answer = DialogResult.Yes}
            Dim frm = WorkFolder.OpenMain()
            Dim info = GetType(frmMain).GetField("_Info", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)
            GetType(InformationClass).GetField("_OSUserName", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(info, Environment.MachineName)
            frm.lstProduct.SelectedItem = "DRAMEVIA SME.NET 2021"
            frm.rdSQL2014.Checked = True
            frm.cboInstanceName.Text = "RENAME"
            frm.btnInstall.PerformClick()
            Assert.StartsWith("- Hiện tại Tên máy tính là: ", Assert.Single(w.Messages))
            Assert.True(frm.IsDisposed)
            Assert.False(Directory.Exists(Path.Combine(w.Folder, "DRAMEVIA Installer")))
        End Using
    End Sub

    <Fact>
    Public Sub InstallRefusesMissingChoiceOnStudioDotnetAndProgramTabs()
        Using w As New WorkFolder
            Dim frm = WorkFolder.OpenMain()
            For Each tab As Integer In {1, 2, 3}
                frm.tabMain.SelectedIndex = tab
                frm.btnInstall.PerformClick()
            Next
            frm.txtProgramFile.Text = Path.Combine(w.Folder, "missing.exe")
            frm.btnInstall.PerformClick()
            Assert.Equal({"Bạn cần chọn phiên bản Studio.", "Bạn cần chọn phiên bản Dotnet.", "Bạn cần chọn file để chạy.", "File không tồn tại."}, w.Messages)
            Assert.False(Directory.Exists(Path.Combine(w.Folder, "DRAMEVIA Installer")))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingProductEnablesVersionsInstanceNameAndBrowse()
        Using w As New WorkFolder
            Dim frm = WorkFolder.OpenMain()
            Dim controls As Control() = {frm.rdSQL2014, frm.rdSQL2008, frm.rdSQL2005, frm.rdSQL2000, frm.rdMSDE, frm.cboInstanceName, frm.btnBrowse}
            Assert.All(controls, Sub(c) Assert.False(c.Enabled))
            frm.lstProduct.SelectedIndex = 0
            Assert.All(controls, Sub(c) Assert.True(c.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub Sql2014SetupFileFollowsArchitectureAfterSql2008WasChosen()
        Using w As New WorkFolder
            Dim frm = WorkFolder.OpenMain()
            frm.lstProduct.SelectedIndex = 0
            frm.rdSQL2008.Checked = True
            frm.rdSQL2014.Checked = True
            frm.rdSQL1x86.Checked = True
            Assert.EndsWith("\SQLEXPR_x86_ENU.exe", frm.txtSetupFile.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CloseButtonClosesMainWindow()
        Using w As New WorkFolder
            Dim frm = WorkFolder.OpenMain()
            frm.btnClose.PerformClick()
            Assert.True(frm.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub SystemInfoShowsThisMachine()
        Using w As New WorkFolder
            Dim frm = WorkFolder.OpenMain()
            frm.btnSysteminfo.PerformClick()
            WorkFolder.Pump()
            Dim info = Application.OpenForms.OfType(Of frmSystem).Single()
            Assert.Contains(Environment.MachineName, info.lblMachineName.Text)
            Assert.Contains(My.Computer.Info.OSFullName, info.lblOSFullName.Text)
            Assert.Contains(Environment.UserName, info.lblUserName.Text)
        End Using
    End Sub
End Class
