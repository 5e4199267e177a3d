''' <summary>
''' SQL Config's buttons against the SQL Server stand-in on localhost,14330, with a Kerberos login.
''' </summary>
Public Class SqlConfigTests

    ''' <summary>
    ''' The program's start, whose handler reports an error that no code caught.
    ''' </summary>
    Private Shared app As Global.CallaRex.My.MyApplication

    ''' <summary>
    ''' Opens SQL Config from the main window. Under Mono its services list can't be read: its
    ''' Load reports NotImplementedException, and the window stays open.
    ''' </summary>
    Private Shared Function OpenConfig(ByVal w As WorkFolder, ByVal strServer As String) As frmSQLConfig
        If app Is Nothing Then app = New Global.CallaRex.My.MyApplication()
        Dim frm = WorkFolder.OpenMain()
        frm.btnSQLConfig.PerformClick()
        WorkFolder.Pump()
        Dim config = Application.OpenForms.OfType(Of frmSQLConfig).Single()
        Assert.True(config.Visible)
        Assert.Equal({New NotImplementedException().Message}, w.Messages)
        w.Messages.Clear()
        config.cboServer.Text = strServer
        Return config
    End Function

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

    <Fact>
    Public Sub SaEnabledAndPasswordSet()
        Using w As New WorkFolder
            Dim config = OpenConfig(w, "localhost,14330")
            config.btnEnableSA.PerformClick()
            config.txtPassSA.Text = "Pa'ss word"
            config.btnSetPassSA.PerformClick()
            Assert.Equal({"Đã Enable tài khoản sa và Pass sa mặc định là: 12345678@Abc", "Đã đặt mật khẩu cho tài khoản sa là: Pa'ss word"}, w.Messages)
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
