Public Class frmPassword

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        'Close form
        Me.Close()
    End Sub

End Class
