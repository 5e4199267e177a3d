Imports System.IO
Public Class frmAbout

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Close form
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the default mail client addressed to whatever text the link label shows.
    ''' </summary>
    Private Sub lblTALRODEX_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblTALRODEX.LinkClicked
        Process.Start("mailto:" & lblTALRODEX.Text)
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The button text doubles as state: "Help" means the .chm exists in the current directory,
        ' and any other text means it must be downloaded first.
        If Not File.Exists(Environment.CurrentDirectory & "\DRAMEVIA Installer.chm") Then btnHelp.Text = "Tải về Help" Else btnHelp.Text = "Help"
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Branches on the button text set at load rather than checking the file again.
        If btnHelp.Text = "Help" Then
            'Open chm
            Process.Start(Environment.CurrentDirectory & "\DRAMEVIA Installer.chm")
        Else
            'Download chm
            If WebUpdate.downloadFromWeb(CommonFunction.strUrlUpdate, "DRAMEVIA Installer.chm", Environment.CurrentDirectory) = True Then
                ' Changing the text makes later clicks open the file directly.
                btnHelp.Text = "Help"

                Process.Start(Environment.CurrentDirectory & "\DRAMEVIA Installer.chm")
            End If
        End If
    End Sub

    Private Sub lblSYSALIA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblSYSALIA.LinkClicked
        Process.Start("mailto:" & lblSYSALIA.Text)
    End Sub

End Class
