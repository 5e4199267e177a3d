Public Class frmSystem

    Private Sub frmSystem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim _Info As New InformationClass
        lblOSFullName.Text = "Hệ điều hành: " & _Info.OSFullName
        lblServicePack.Text = "Service Pack: " & _Info.OSServicePack
        lblBit.Text = "Phiên bản: " & IIf(_Info.OSIs64Bit, "64-Bit", "32-Bit")
        lblMachineName.Text = "Tên máy tính: " & _Info.OSMachineName
        lblUserName.Text = "Tên đăng nhập: " & _Info.OSUserName
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        'Close form
        Me.Close()
    End Sub

End Class
