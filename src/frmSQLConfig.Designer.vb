<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLConfig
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
        Me.cboServer = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdRestart = New System.Windows.Forms.Button()
        Me.chkServicesSQL = New System.Windows.Forms.CheckBox()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.lvwServices = New System.Windows.Forms.ListView()
        Me.lchCaptions = New System.Windows.Forms.ColumnHeader()
        Me.lchNames = New System.Windows.Forms.ColumnHeader()
        Me.lchState = New System.Windows.Forms.ColumnHeader()
        Me.btnSetMixMode = New System.Windows.Forms.Button()
        Me.btnEnableTCPSQL = New System.Windows.Forms.Button()
        Me.btnSetPortDynamicSQL = New System.Windows.Forms.Button()
        Me.txtPortDynamicSQL = New System.Windows.Forms.TextBox()
        Me.btnSetPortStaticSQL = New System.Windows.Forms.Button()
        Me.txtPortStaticSQL = New System.Windows.Forms.TextBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnCheckPort = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnCheckTCP = New System.Windows.Forms.Button()
        Me.btnCheckMixMode = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSetPassSA = New System.Windows.Forms.Button()
        Me.btnEnableSA = New System.Windows.Forms.Button()
        Me.txtPassSA = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboServer
        '
        Me.cboServer.FormattingEnabled = True
        Me.cboServer.Location = New System.Drawing.Point(63, 21)
        Me.cboServer.Name = "cboServer"
        Me.cboServer.Size = New System.Drawing.Size(220, 21)
        Me.cboServer.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Server"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.cmdRestart)
        Me.GroupBox2.Controls.Add(Me.chkServicesSQL)
        Me.GroupBox2.Controls.Add(Me.cmdStop)
        Me.GroupBox2.Controls.Add(Me.cmdStart)
        Me.GroupBox2.Controls.Add(Me.cmdRefresh)
        Me.GroupBox2.Controls.Add(Me.lvwServices)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(295, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(335, 338)
        Me.GroupBox2.TabIndex = 77
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Services"
        '
        'cmdRestart
        '
        Me.cmdRestart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRestart.Enabled = False
        Me.cmdRestart.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRestart.ForeColor = System.Drawing.Color.Blue
        Me.cmdRestart.Location = New System.Drawing.Point(217, 15)
        Me.cmdRestart.Name = "cmdRestart"
        Me.cmdRestart.Size = New System.Drawing.Size(54, 24)
        Me.cmdRestart.TabIndex = 93
        Me.cmdRestart.Text = "Restart"
        '
        'chkServicesSQL
        '
        Me.chkServicesSQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkServicesSQL.AutoSize = True
        Me.chkServicesSQL.Location = New System.Drawing.Point(2, 19)
        Me.chkServicesSQL.Name = "chkServicesSQL"
        Me.chkServicesSQL.Size = New System.Drawing.Size(125, 17)
        Me.chkServicesSQL.TabIndex = 92
        Me.chkServicesSQL.Text = "Services SQL Server"
        Me.chkServicesSQL.UseVisualStyleBackColor = True
        '
        'cmdStop
        '
        Me.cmdStop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStop.Enabled = False
        Me.cmdStop.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdStop.ForeColor = System.Drawing.Color.Red
        Me.cmdStop.Location = New System.Drawing.Point(172, 15)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(40, 24)
        Me.cmdStop.TabIndex = 79
        Me.cmdStop.Text = "Stop"
        '
        'cmdStart
        '
        Me.cmdStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStart.Enabled = False
        Me.cmdStart.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdStart.ForeColor = System.Drawing.Color.Blue
        Me.cmdStart.Location = New System.Drawing.Point(127, 15)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(40, 24)
        Me.cmdStart.TabIndex = 78
        Me.cmdStart.Text = "Start"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRefresh.Location = New System.Drawing.Point(276, 15)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(53, 24)
        Me.cmdRefresh.TabIndex = 77
        Me.cmdRefresh.Text = "Refresh"
        '
        'lvwServices
        '
        Me.lvwServices.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwServices.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lchCaptions, Me.lchNames, Me.lchState})
        Me.lvwServices.FullRowSelect = True
        Me.lvwServices.Location = New System.Drawing.Point(5, 44)
        Me.lvwServices.Name = "lvwServices"
        Me.lvwServices.Size = New System.Drawing.Size(326, 289)
        Me.lvwServices.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwServices.TabIndex = 76
        Me.lvwServices.UseCompatibleStateImageBehavior = False
        Me.lvwServices.View = System.Windows.Forms.View.Details
        '
        'lchCaptions
        '
        Me.lchCaptions.Text = "Display Name"
        Me.lchCaptions.Width = 150
        '
        'lchNames
        '
        Me.lchNames.Text = "Real Names"
        Me.lchNames.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lchNames.Width = 100
        '
        'lchState
        '
        Me.lchState.Text = "State"
        Me.lchState.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lchState.Width = 70
        '
        'btnSetMixMode
        '
        Me.btnSetMixMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSetMixMode.ForeColor = System.Drawing.Color.Blue
        Me.btnSetMixMode.Location = New System.Drawing.Point(7, 79)
        Me.btnSetMixMode.Name = "btnSetMixMode"
        Me.btnSetMixMode.Size = New System.Drawing.Size(122, 24)
        Me.btnSetMixMode.TabIndex = 80
        Me.btnSetMixMode.Text = "Set MixMode SQL"
        '
        'btnEnableTCPSQL
        '
        Me.btnEnableTCPSQL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEnableTCPSQL.ForeColor = System.Drawing.Color.Blue
        Me.btnEnableTCPSQL.Location = New System.Drawing.Point(7, 161)
        Me.btnEnableTCPSQL.Name = "btnEnableTCPSQL"
        Me.btnEnableTCPSQL.Size = New System.Drawing.Size(122, 24)
        Me.btnEnableTCPSQL.TabIndex = 81
        Me.btnEnableTCPSQL.Text = "Enable TCP SQL"
        '
        'btnSetPortDynamicSQL
        '
        Me.btnSetPortDynamicSQL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSetPortDynamicSQL.ForeColor = System.Drawing.Color.Blue
        Me.btnSetPortDynamicSQL.Location = New System.Drawing.Point(7, 202)
        Me.btnSetPortDynamicSQL.Name = "btnSetPortDynamicSQL"
        Me.btnSetPortDynamicSQL.Size = New System.Drawing.Size(122, 24)
        Me.btnSetPortDynamicSQL.TabIndex = 82
        Me.btnSetPortDynamicSQL.Text = "Set Port Dynamic SQL"
        '
        'txtPortDynamicSQL
        '
        Me.txtPortDynamicSQL.Location = New System.Drawing.Point(131, 206)
        Me.txtPortDynamicSQL.Name = "txtPortDynamicSQL"
        Me.txtPortDynamicSQL.Size = New System.Drawing.Size(57, 20)
        Me.txtPortDynamicSQL.TabIndex = 86
        '
        'btnSetPortStaticSQL
        '
        Me.btnSetPortStaticSQL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSetPortStaticSQL.ForeColor = System.Drawing.Color.Blue
        Me.btnSetPortStaticSQL.Location = New System.Drawing.Point(7, 243)
        Me.btnSetPortStaticSQL.Name = "btnSetPortStaticSQL"
        Me.btnSetPortStaticSQL.Size = New System.Drawing.Size(122, 24)
        Me.btnSetPortStaticSQL.TabIndex = 87
        Me.btnSetPortStaticSQL.Text = "Set Port Static SQL"
        '
        'txtPortStaticSQL
        '
        Me.txtPortStaticSQL.Location = New System.Drawing.Point(131, 247)
        Me.txtPortStaticSQL.Name = "txtPortStaticSQL"
        Me.txtPortStaticSQL.Size = New System.Drawing.Size(57, 20)
        Me.txtPortStaticSQL.TabIndex = 88
        '
        'btnClear
        '
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClear.ForeColor = System.Drawing.Color.Crimson
        Me.btnClear.Location = New System.Drawing.Point(191, 243)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(92, 24)
        Me.btnClear.TabIndex = 90
        Me.btnClear.Text = "Clear"
        '
        'btnCheckPort
        '
        Me.btnCheckPort.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCheckPort.ForeColor = System.Drawing.Color.Black
        Me.btnCheckPort.Location = New System.Drawing.Point(191, 202)
        Me.btnCheckPort.Name = "btnCheckPort"
        Me.btnCheckPort.Size = New System.Drawing.Size(92, 24)
        Me.btnCheckPort.TabIndex = 91
        Me.btnCheckPort.Text = "Check Port"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Location = New System.Drawing.Point(204, 323)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(79, 24)
        Me.btnClose.TabIndex = 92
        Me.btnClose.Text = "Close"
        '
        'btnCheckTCP
        '
        Me.btnCheckTCP.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCheckTCP.ForeColor = System.Drawing.Color.Black
        Me.btnCheckTCP.Location = New System.Drawing.Point(191, 161)
        Me.btnCheckTCP.Name = "btnCheckTCP"
        Me.btnCheckTCP.Size = New System.Drawing.Size(92, 24)
        Me.btnCheckTCP.TabIndex = 93
        Me.btnCheckTCP.Text = "Check TCP"
        '
        'btnCheckMixMode
        '
        Me.btnCheckMixMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCheckMixMode.ForeColor = System.Drawing.Color.Black
        Me.btnCheckMixMode.Location = New System.Drawing.Point(191, 79)
        Me.btnCheckMixMode.Name = "btnCheckMixMode"
        Me.btnCheckMixMode.Size = New System.Drawing.Size(92, 24)
        Me.btnCheckMixMode.TabIndex = 94
        Me.btnCheckMixMode.Text = "Check MixMode"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 283)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(239, 26)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = """- Hỗ trợ từ SQL 2005" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Thiết lập xong thì cần Restart lại Service SQL""" & _
            ""
        '
        'btnSetPassSA
        '
        Me.btnSetPassSA.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSetPassSA.ForeColor = System.Drawing.Color.Black
        Me.btnSetPassSA.Location = New System.Drawing.Point(191, 120)
        Me.btnSetPassSA.Name = "btnSetPassSA"
        Me.btnSetPassSA.Size = New System.Drawing.Size(92, 24)
        Me.btnSetPassSA.TabIndex = 97
        Me.btnSetPassSA.Text = "Set Pass 'sa'"
        '
        'btnEnableSA
        '
        Me.btnEnableSA.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEnableSA.ForeColor = System.Drawing.Color.Blue
        Me.btnEnableSA.Location = New System.Drawing.Point(7, 120)
        Me.btnEnableSA.Name = "btnEnableSA"
        Me.btnEnableSA.Size = New System.Drawing.Size(122, 24)
        Me.btnEnableSA.TabIndex = 96
        Me.btnEnableSA.Text = "Enable 'sa'"
        '
        'txtPassSA
        '
        Me.txtPassSA.Location = New System.Drawing.Point(131, 124)
        Me.txtPassSA.Name = "txtPassSA"
        Me.txtPassSA.Size = New System.Drawing.Size(57, 20)
        Me.txtPassSA.TabIndex = 98
        '
        'frmSQLConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 352)
        Me.Controls.Add(Me.txtPassSA)
        Me.Controls.Add(Me.btnSetPassSA)
        Me.Controls.Add(Me.btnEnableSA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCheckMixMode)
        Me.Controls.Add(Me.btnCheckTCP)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnCheckPort)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.txtPortStaticSQL)
        Me.Controls.Add(Me.btnSetPortStaticSQL)
        Me.Controls.Add(Me.txtPortDynamicSQL)
        Me.Controls.Add(Me.btnSetPortDynamicSQL)
        Me.Controls.Add(Me.btnEnableTCPSQL)
        Me.Controls.Add(Me.btnSetMixMode)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cboServer)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQLConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SQL Config Manager"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboServer As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Private WithEvents lvwServices As System.Windows.Forms.ListView
    Private WithEvents lchCaptions As System.Windows.Forms.ColumnHeader
    Private WithEvents lchNames As System.Windows.Forms.ColumnHeader
    Private WithEvents lchState As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnSetMixMode As System.Windows.Forms.Button
    Friend WithEvents btnEnableTCPSQL As System.Windows.Forms.Button
    Friend WithEvents btnSetPortDynamicSQL As System.Windows.Forms.Button
    Friend WithEvents txtPortDynamicSQL As System.Windows.Forms.TextBox
    Friend WithEvents btnSetPortStaticSQL As System.Windows.Forms.Button
    Friend WithEvents txtPortStaticSQL As System.Windows.Forms.TextBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnCheckPort As System.Windows.Forms.Button
    Friend WithEvents chkServicesSQL As System.Windows.Forms.CheckBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnCheckTCP As System.Windows.Forms.Button
    Friend WithEvents btnCheckMixMode As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSetPassSA As System.Windows.Forms.Button
    Friend WithEvents btnEnableSA As System.Windows.Forms.Button
    Friend WithEvents txtPassSA As System.Windows.Forms.TextBox
    Friend WithEvents cmdRestart As System.Windows.Forms.Button
End Class
