<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSystem
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblOSFullName = New System.Windows.Forms.Label()
        Me.lblServicePack = New System.Windows.Forms.Label()
        Me.lblBit = New System.Windows.Forms.Label()
        Me.lblMachineName = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblOSFullName
        '
        Me.lblOSFullName.AutoSize = True
        Me.lblOSFullName.Location = New System.Drawing.Point(12, 12)
        Me.lblOSFullName.Name = "lblOSFullName"
        Me.lblOSFullName.TabIndex = 0
        '
        'lblServicePack
        '
        Me.lblServicePack.AutoSize = True
        Me.lblServicePack.Location = New System.Drawing.Point(12, 36)
        Me.lblServicePack.Name = "lblServicePack"
        Me.lblServicePack.TabIndex = 1
        '
        'lblBit
        '
        Me.lblBit.AutoSize = True
        Me.lblBit.Location = New System.Drawing.Point(12, 60)
        Me.lblBit.Name = "lblBit"
        Me.lblBit.TabIndex = 2
        '
        'lblMachineName
        '
        Me.lblMachineName.AutoSize = True
        Me.lblMachineName.Location = New System.Drawing.Point(12, 84)
        Me.lblMachineName.Name = "lblMachineName"
        Me.lblMachineName.TabIndex = 3
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(12, 108)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.TabIndex = 4
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(337, 135)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Đóng"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmSystem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 170)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblMachineName)
        Me.Controls.Add(Me.lblBit)
        Me.Controls.Add(Me.lblServicePack)
        Me.Controls.Add(Me.lblOSFullName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSystem"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "System Info"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOSFullName As System.Windows.Forms.Label
    Friend WithEvents lblServicePack As System.Windows.Forms.Label
    Friend WithEvents lblBit As System.Windows.Forms.Label
    Friend WithEvents lblMachineName As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
