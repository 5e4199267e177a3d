Imports System.Text.RegularExpressions
Imports Microsoft.Win32

''' <summary>
''' SQL Config's buttons against the SQL Server stand-in on localhost,14330, with a Kerberos login.
''' </summary>
Public Class SqlConfigTests

    ''' <summary>
    ''' Opens SQL Config from the main window; its Load lists the services without a message.
    ''' </summary>
    Private Shared Function OpenConfig(ByVal w As WorkFolder, ByVal strServer As String) As frmSQLConfig
        Dim frm = WorkFolder.OpenMain()
        frm.btnSQLConfig.PerformClick()
        WorkFolder.Pump()
        Dim config = Application.OpenForms.OfType(Of frmSQLConfig).Single()
        Assert.True(config.Visible)
        Assert.Empty(w.Messages)
        config.cboServer.Text = strServer
        Return config
    End Function

    ''' <summary>
    ''' The services list's columns for the service, after the row is clicked.
    ''' </summary>
    Private Shared Function ClickService(ByVal config As frmSQLConfig, ByVal strService As String) As String()
        Dim lvwServices = CType(config.Controls.Find("lvwServices", True).Single(), ListView)
        Dim row As ListViewItem = lvwServices.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = strService)
        row.Selected = True
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lvwServices, {EventArgs.Empty})
        Return row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text).ToArray()
    End Function

    Private Shared Function ServerList(ByVal config As frmSQLConfig) As String()
        config.cboServer.DroppedDown = True
        config.cboServer.DroppedDown = False
        Return config.cboServer.Items.Cast(Of String).ToArray()
    End Function

    <Fact>
    Public Sub InstalledInstanceServiceStopsAndStartsAndIsOfferedWhileRunning()
        Using w As New WorkFolder
            Dim strName As String = w.InstallInstance("DRAMEVIA SME.NET 2021", Function(f) f.rdSQL2014, "CONFIG")
            w.Messages.Clear()
            Dim config = OpenConfig(w, "")
            Dim strService As String = "MSSQL$" & strName
            Assert.Equal({"SQL Server (" & strName & ")", strService, "Running", "Win32OwnProcess"}, ClickService(config, strService))
            Assert.Contains(".\" & strName, ServerList(config))
            ' After Refresh no row is selected, and Restart does nothing.
            config.cmdRefresh.PerformClick()
            config.cmdRestart.PerformClick()

            ClickService(config, strService)
            Assert.False(config.cmdStart.Enabled)
            config.cmdStop.PerformClick()
            Assert.Equal("Stopped", ClickService(config, strService)(2))
            Assert.DoesNotContain(".\" & strName, ServerList(config))

            config.cmdStart.PerformClick()
            Assert.Equal("Running", ClickService(config, strService)(2))
            Assert.Contains(".\" & strName, ServerList(config))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub MixModeSetThenReported()
        Using w As New WorkFolder
            Dim config = OpenConfig(w, "localhost,14330")
            config.btnSetMixMode.PerformClick()
            config.btnCheckMixMode.PerformClick()
            Assert.Equal({"Đã Set về chế độ SQL Authentication Mode", "- Authentication Mode: Windows and SQL Server Authentication"}, w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TcpEnabledThenReported()
        Using w As New WorkFolder
            Dim config = OpenConfig(w, "localhost,14330")
            config.btnEnableTCPSQL.PerformClick()
            config.btnCheckTCP.PerformClick()
            Assert.Equal({"Đã Enable TCP SQL", "- TCP SQL: Enable"}, w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PortsSetReportedAndStaticPortCleared()
        Using w As New WorkFolder
            Dim config = OpenConfig(w, "localhost,14330")
            config.txtPortStaticSQL.Text = "1433"
            config.btnSetPortStaticSQL.PerformClick()
            config.txtPortDynamicSQL.Text = " 01500 "
            config.btnSetPortDynamicSQL.PerformClick()
            config.btnCheckPort.PerformClick()
            config.btnClear.PerformClick()
            config.btnCheckPort.PerformClick()
            Assert.Equal({"Đã Set TCP Port Static SQL: 1433", "Đã Set TCP Port Dynamic SQL: 01500",
                          "- TCP Dynamic Ports: 1500" & vbCrLf & "- TCP Static Port: 1433", "Đã Clear TCP Port Static SQL",
                          "- TCP Dynamic Ports: 1500" & vbCrLf & "- TCP Static Port: "}, w.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Each Enable gives sa a new generated password, the one the server gets.
    ''' </summary>
    <Fact>
    Public Sub SaEnabledWithGeneratedPasswordAndPasswordSet()
        Using w As New WorkFolder
            Dim config = OpenConfig(w, "localhost,14330")
            config.btnEnableSA.PerformClick()
            config.btnEnableSA.PerformClick()
            config.txtPassSA.Text = "Pa'ss word"
            config.btnSetPassSA.PerformClick()
            Dim passwords As String() = w.Messages.Take(2).Select(Function(m) Regex.Match(m, "^Đã Enable tài khoản sa và Pass sa là: (.{12})$").Groups(1).Value).ToArray()
            Assert.NotEqual(passwords(0), passwords(1))
            Assert.Contains("ALTER LOGIN sa WITH PASSWORD = '" & passwords(1).Replace("'", "''") & "' UNLOCK;",
                            File.ReadAllText(Path.Combine(WorkFolder.UpdateServerFolder, "..", "sqlserver.log")))
            Assert.Equal("Đã đặt mật khẩu cho tài khoản sa là: Pa'ss word", w.Messages(2))
        End Using
    End Sub

    <Fact>
    Public Sub RunningDefaultInstanceOfferedAsLocalServer()
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
            key.SetValue("MSSQLSERVER", "MSSQL.MSSQLSERVER")
        End Using
        File.AppendAllText(Environment.GetEnvironmentVariable("STANDIN_SERVICES"), "MSSQLSERVER" & vbTab & "SQL Server (MSSQLSERVER)" & vbTab & "Running" & vbLf)
        Using w As New WorkFolder
            Assert.Contains(".", ServerList(OpenConfig(w, "")))
        End Using
    End Sub

    <Fact>
    Public Sub EmptyServerOrPasswordRefusedBeforeConnecting()
        Using w As New WorkFolder
            Dim config = OpenConfig(w, "")
            config.btnCheckMixMode.PerformClick()
            config.cboServer.Text = "localhost,1"
            config.txtPassSA.Text = "  "
            config.btnSetPassSA.PerformClick()
            Assert.Equal({"Bạn cần nhập tên Server SQL", "Bạn chưa nhập mật khẩu sa. Hãy kiểm tra lại!"}, w.Messages)
        End Using
    End Sub
End Class
