Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstProduct = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pn2K8SP = New System.Windows.Forms.Panel()
        Me.rd2K8SP3 = New System.Windows.Forms.RadioButton()
        Me.rd2K8RTM = New System.Windows.Forms.RadioButton()
        Me.rd2K8SP2 = New System.Windows.Forms.RadioButton()
        Me.rd2K8SP1 = New System.Windows.Forms.RadioButton()
        Me.chkInstallStudio = New System.Windows.Forms.CheckBox()
        Me.pnSQL1_SP = New System.Windows.Forms.Panel()
        Me.rdSP2 = New System.Windows.Forms.RadioButton()
        Me.rdSP4 = New System.Windows.Forms.RadioButton()
        Me.rdSP3 = New System.Windows.Forms.RadioButton()
        Me.rdMSDE = New System.Windows.Forms.RadioButton()
        Me.rdSQL2000 = New System.Windows.Forms.RadioButton()
        Me.rdSQL2005 = New System.Windows.Forms.RadioButton()
        Me.rdSQL2014 = New System.Windows.Forms.RadioButton()
        Me.rdSQL2008 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bgDownload = New System.ComponentModel.BackgroundWorker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSetupFile = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.cboInstanceName = New System.Windows.Forms.ComboBox()
        Me.bgLoadInstanceName = New System.ComponentModel.BackgroundWorker()
        Me.bgInstallSQL2000 = New System.ComponentModel.BackgroundWorker()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnSQLConfig = New System.Windows.Forms.Button()
        Me.btnSysteminfo = New System.Windows.Forms.Button()
        Me.pnSQL1x86x64 = New System.Windows.Forms.Panel()
        Me.rdSQL1x86 = New System.Windows.Forms.RadioButton()
        Me.rdSQL1x64 = New System.Windows.Forms.RadioButton()
        Me.chkSQLRunWithSystem = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.pnSQL2x86x64 = New System.Windows.Forms.Panel()
        Me.rdStudiox86 = New System.Windows.Forms.RadioButton()
        Me.rdStudiox64 = New System.Windows.Forms.RadioButton()
        Me.chkStudioRunWithSystem = New System.Windows.Forms.CheckBox()
        Me.rdStudio2008 = New System.Windows.Forms.RadioButton()
        Me.rdStudio2005 = New System.Windows.Forms.RadioButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.btnBrowseDotnet = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDotnetFile = New System.Windows.Forms.TextBox()
        Me.chkDotnetRunWithSystem = New System.Windows.Forms.CheckBox()
        Me.cboDotnet = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblWindows = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnBrowseProgram = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtProgramFile = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.lblDownload = New System.Windows.Forms.Label()
        Me.btnInstall = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblRunning = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pn2K8SP.SuspendLayout()
        Me.pnSQL1_SP.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnSQL1x86x64.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.pnSQL2x86x64.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstProduct)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(238, 191)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Product"
        '
        'lstProduct
        '
        Me.lstProduct.FormattingEnabled = True
        Me.lstProduct.Items.AddRange(New Object() {"MEINVOICE", "DRAMEVIA AMIS ACT", "DRAMEVIA CUKCUK", "DRAMEVIA SME.NET 2021", "DRAMEVIA SME.NET 2020", "DRAMEVIA SME.NET 2019", "DRAMEVIA SME.NET 2017", "DRAMEVIA SME.NET 2015", "DRAMEVIA SME.NET 2012", "DRAMEVIA SME.NET 2010", "DRAMEVIA SME 7.9", "DRAMEVIA SME 7.5", "DRAMEVIA MIMOSA.NET 2020", "DRAMEVIA MIMOSA.NET 2019", "DRAMEVIA MIMOSA.NET 2017", "DRAMEVIA MIMOSA.NET 2014", "DRAMEVIA MIMOSA.NET 2012", "DRAMEVIA MIMOSA.NET 2009", "DRAMEVIA MIMOSA.NET X1 2019", "DRAMEVIA MIMOSA.NET X1 2017", "DRAMEVIA MIMOSA.NET X1 2014", "DRAMEVIA MIMOSA.NET X1 2012", "DRAMEVIA MIMOSA.NET X1 2010", "DRAMEVIA BAMBOO.NET 2020", "DRAMEVIA BAMBOO.NET 2019", "DRAMEVIA BAMBOO.NET 2017", "DRAMEVIA BAMBOO.NET 2015", "DRAMEVIA BAMBOO.NET 2012", "DRAMEVIA BAMBOO.NET 2009", "DRAMEVIA BAMBOO.NET X1 2019", "DRAMEVIA BAMBOO.NET X1 2015", "DRAMEVIA BAMBOO.NET X1 2012", "DRAMEVIA PANDA.NET 2021", "DRAMEVIA PANDA.NET 2011", "DRAMEVIA PANDA.NET 2008", "DRAMEVIA PANDA.NET 2006", "DRAMEVIA CRM.NET 2008", "DRAMEVIA SALA.NET", "DRAMEVIA Payroll.NET", "DRAMEVIA Invoice Publisher 2012", "DRAMEVIA QLTH Converter"})
        Me.lstProduct.Location = New System.Drawing.Point(6, 19)
        Me.lstProduct.Name = "lstProduct"
        Me.lstProduct.Size = New System.Drawing.Size(226, 160)
        Me.lstProduct.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pn2K8SP)
        Me.GroupBox2.Controls.Add(Me.chkInstallStudio)
        Me.GroupBox2.Controls.Add(Me.pnSQL1_SP)
        Me.GroupBox2.Controls.Add(Me.rdMSDE)
        Me.GroupBox2.Controls.Add(Me.rdSQL2000)
        Me.GroupBox2.Controls.Add(Me.rdSQL2005)
        Me.GroupBox2.Controls.Add(Me.rdSQL2014)
        Me.GroupBox2.Controls.Add(Me.rdSQL2008)
        Me.GroupBox2.Location = New System.Drawing.Point(250, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(223, 131)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "SQL Version"
        '
        'pn2K8SP
        '
        Me.pn2K8SP.Controls.Add(Me.rd2K8SP3)
        Me.pn2K8SP.Controls.Add(Me.rd2K8RTM)
        Me.pn2K8SP.Controls.Add(Me.rd2K8SP2)
        Me.pn2K8SP.Controls.Add(Me.rd2K8SP1)
        Me.pn2K8SP.Location = New System.Drawing.Point(152, 39)
        Me.pn2K8SP.Name = "pn2K8SP"
        Me.pn2K8SP.Size = New System.Drawing.Size(62, 86)
        Me.pn2K8SP.TabIndex = 8
        '
        'rd2K8SP3
        '
        Me.rd2K8SP3.AutoSize = True
        Me.rd2K8SP3.Location = New System.Drawing.Point(3, 67)
        Me.rd2K8SP3.Name = "rd2K8SP3"
        Me.rd2K8SP3.Size = New System.Drawing.Size(45, 17)
        Me.rd2K8SP3.TabIndex = 7
        Me.rd2K8SP3.Text = "SP3"
        Me.rd2K8SP3.UseVisualStyleBackColor = True
        Me.rd2K8SP3.Visible = False
        '
        'rd2K8RTM
        '
        Me.rd2K8RTM.AutoSize = True
        Me.rd2K8RTM.Location = New System.Drawing.Point(3, 3)
        Me.rd2K8RTM.Name = "rd2K8RTM"
        Me.rd2K8RTM.Size = New System.Drawing.Size(49, 17)
        Me.rd2K8RTM.TabIndex = 4
        Me.rd2K8RTM.Text = "RTM"
        Me.rd2K8RTM.UseVisualStyleBackColor = True
        Me.rd2K8RTM.Visible = False
        '
        'rd2K8SP2
        '
        Me.rd2K8SP2.AutoSize = True
        Me.rd2K8SP2.Location = New System.Drawing.Point(3, 46)
        Me.rd2K8SP2.Name = "rd2K8SP2"
        Me.rd2K8SP2.Size = New System.Drawing.Size(45, 17)
        Me.rd2K8SP2.TabIndex = 6
        Me.rd2K8SP2.Text = "SP2"
        Me.rd2K8SP2.UseVisualStyleBackColor = True
        Me.rd2K8SP2.Visible = False
        '
        'rd2K8SP1
        '
        Me.rd2K8SP1.AutoSize = True
        Me.rd2K8SP1.Location = New System.Drawing.Point(3, 24)
        Me.rd2K8SP1.Name = "rd2K8SP1"
        Me.rd2K8SP1.Size = New System.Drawing.Size(45, 17)
        Me.rd2K8SP1.TabIndex = 5
        Me.rd2K8SP1.Text = "SP1"
        Me.rd2K8SP1.UseVisualStyleBackColor = True
        Me.rd2K8SP1.Visible = False
        '
        'chkInstallStudio
        '
        Me.chkInstallStudio.AutoSize = True
        Me.chkInstallStudio.Location = New System.Drawing.Point(120, 17)
        Me.chkInstallStudio.Name = "chkInstallStudio"
        Me.chkInstallStudio.Size = New System.Drawing.Size(80, 17)
        Me.chkInstallStudio.TabIndex = 15
        Me.chkInstallStudio.Text = "SQL Studio"
        Me.chkInstallStudio.UseVisualStyleBackColor = True
        Me.chkInstallStudio.Visible = False
        '
        'pnSQL1_SP
        '
        Me.pnSQL1_SP.Controls.Add(Me.rdSP2)
        Me.pnSQL1_SP.Controls.Add(Me.rdSP4)
        Me.pnSQL1_SP.Controls.Add(Me.rdSP3)
        Me.pnSQL1_SP.Location = New System.Drawing.Point(134, 40)
        Me.pnSQL1_SP.Name = "pnSQL1_SP"
        Me.pnSQL1_SP.Size = New System.Drawing.Size(47, 76)
        Me.pnSQL1_SP.TabIndex = 7
        '
        'rdSP2
        '
        Me.rdSP2.AutoSize = True
        Me.rdSP2.Location = New System.Drawing.Point(3, 3)
        Me.rdSP2.Name = "rdSP2"
        Me.rdSP2.Size = New System.Drawing.Size(45, 17)
        Me.rdSP2.TabIndex = 4
        Me.rdSP2.Text = "SP2"
        Me.rdSP2.UseVisualStyleBackColor = True
        Me.rdSP2.Visible = False
        '
        'rdSP4
        '
        Me.rdSP4.AutoSize = True
        Me.rdSP4.Location = New System.Drawing.Point(3, 49)
        Me.rdSP4.Name = "rdSP4"
        Me.rdSP4.Size = New System.Drawing.Size(45, 17)
        Me.rdSP4.TabIndex = 6
        Me.rdSP4.Text = "SP4"
        Me.rdSP4.UseVisualStyleBackColor = True
        Me.rdSP4.Visible = False
        '
        'rdSP3
        '
        Me.rdSP3.AutoSize = True
        Me.rdSP3.Location = New System.Drawing.Point(3, 26)
        Me.rdSP3.Name = "rdSP3"
        Me.rdSP3.Size = New System.Drawing.Size(45, 17)
        Me.rdSP3.TabIndex = 5
        Me.rdSP3.Text = "SP3"
        Me.rdSP3.UseVisualStyleBackColor = True
        Me.rdSP3.Visible = False
        '
        'rdMSDE
        '
        Me.rdMSDE.AutoSize = True
        Me.rdMSDE.Enabled = False
        Me.rdMSDE.Location = New System.Drawing.Point(19, 110)
        Me.rdMSDE.Name = "rdMSDE"
        Me.rdMSDE.Size = New System.Drawing.Size(56, 17)
        Me.rdMSDE.TabIndex = 3
        Me.rdMSDE.Text = "MSDE"
        Me.rdMSDE.UseVisualStyleBackColor = True
        '
        'rdSQL2000
        '
        Me.rdSQL2000.AutoSize = True
        Me.rdSQL2000.Enabled = False
        Me.rdSQL2000.Location = New System.Drawing.Point(19, 87)
        Me.rdSQL2000.Name = "rdSQL2000"
        Me.rdSQL2000.Size = New System.Drawing.Size(73, 17)
        Me.rdSQL2000.TabIndex = 2
        Me.rdSQL2000.Text = "SQL 2000"
        Me.rdSQL2000.UseVisualStyleBackColor = True
        '
        'rdSQL2005
        '
        Me.rdSQL2005.AutoSize = True
        Me.rdSQL2005.Enabled = False
        Me.rdSQL2005.Location = New System.Drawing.Point(19, 64)
        Me.rdSQL2005.Name = "rdSQL2005"
        Me.rdSQL2005.Size = New System.Drawing.Size(73, 17)
        Me.rdSQL2005.TabIndex = 1
        Me.rdSQL2005.Text = "SQL 2005"
        Me.rdSQL2005.UseVisualStyleBackColor = True
        '
        'rdSQL2014
        '
        Me.rdSQL2014.AutoSize = True
        Me.rdSQL2014.Enabled = False
        Me.rdSQL2014.Location = New System.Drawing.Point(19, 19)
        Me.rdSQL2014.Name = "rdSQL2014"
        Me.rdSQL2014.Size = New System.Drawing.Size(73, 17)
        Me.rdSQL2014.TabIndex = 0
        Me.rdSQL2014.Text = "SQL 2014"
        Me.rdSQL2014.UseVisualStyleBackColor = True
        '
        'rdSQL2008
        '
        Me.rdSQL2008.AutoSize = True
        Me.rdSQL2008.Enabled = False
        Me.rdSQL2008.Location = New System.Drawing.Point(19, 41)
        Me.rdSQL2008.Name = "rdSQL2008"
        Me.rdSQL2008.Size = New System.Drawing.Size(90, 17)
        Me.rdSQL2008.TabIndex = 0
        Me.rdSQL2008.Text = "SQL 2008 R2"
        Me.rdSQL2008.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 208)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Instance Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 232)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Setup file"
        '
        'txtSetupFile
        '
        Me.txtSetupFile.Enabled = False
        Me.txtSetupFile.Location = New System.Drawing.Point(94, 229)
        Me.txtSetupFile.Name = "txtSetupFile"
        Me.txtSetupFile.Size = New System.Drawing.Size(343, 20)
        Me.txtSetupFile.TabIndex = 8
        '
        'btnBrowse
        '
        Me.btnBrowse.Enabled = False
        Me.btnBrowse.Location = New System.Drawing.Point(443, 228)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.TabIndex = 9
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'cboInstanceName
        '
        Me.cboInstanceName.Enabled = False
        Me.cboInstanceName.FormattingEnabled = True
        Me.cboInstanceName.Location = New System.Drawing.Point(94, 205)
        Me.cboInstanceName.Name = "cboInstanceName"
        Me.cboInstanceName.Size = New System.Drawing.Size(379, 21)
        Me.cboInstanceName.TabIndex = 6
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.TabPage1)
        Me.tabMain.Controls.Add(Me.TabPage3)
        Me.tabMain.Controls.Add(Me.TabPage2)
        Me.tabMain.Controls.Add(Me.TabPage4)
        Me.tabMain.Controls.Add(Me.TabPage5)
        Me.tabMain.Location = New System.Drawing.Point(0, 1)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(496, 284)
        Me.tabMain.TabIndex = 16
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnSQLConfig)
        Me.TabPage1.Controls.Add(Me.btnSysteminfo)
        Me.TabPage1.Controls.Add(Me.pnSQL1x86x64)
        Me.TabPage1.Controls.Add(Me.chkSQLRunWithSystem)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.cboInstanceName)
        Me.TabPage1.Controls.Add(Me.btnBrowse)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtSetupFile)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(488, 258)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Create New Instance"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnSQLConfig
        '
        Me.btnSQLConfig.ForeColor = System.Drawing.Color.Blue
        Me.btnSQLConfig.Location = New System.Drawing.Point(253, 172)
        Me.btnSQLConfig.Name = "btnSQLConfig"
        Me.btnSQLConfig.Size = New System.Drawing.Size(85, 23)
        Me.btnSQLConfig.TabIndex = 24
        Me.btnSQLConfig.Text = "SQL Config"
        Me.btnSQLConfig.UseVisualStyleBackColor = True
        '
        'btnSysteminfo
        '
        Me.btnSysteminfo.ForeColor = System.Drawing.Color.Crimson
        Me.btnSysteminfo.Location = New System.Drawing.Point(344, 172)
        Me.btnSysteminfo.Name = "btnSysteminfo"
        Me.btnSysteminfo.Size = New System.Drawing.Size(72, 23)
        Me.btnSysteminfo.TabIndex = 22
        Me.btnSysteminfo.Text = "System Info"
        Me.btnSysteminfo.UseVisualStyleBackColor = True
        '
        'pnSQL1x86x64
        '
        Me.pnSQL1x86x64.Controls.Add(Me.rdSQL1x86)
        Me.pnSQL1x86x64.Controls.Add(Me.rdSQL1x64)
        Me.pnSQL1x86x64.Location = New System.Drawing.Point(427, 143)
        Me.pnSQL1x86x64.Name = "pnSQL1x86x64"
        Me.pnSQL1x86x64.Size = New System.Drawing.Size(51, 49)
        Me.pnSQL1x86x64.TabIndex = 23
        '
        'rdSQL1x86
        '
        Me.rdSQL1x86.AutoSize = True
        Me.rdSQL1x86.Location = New System.Drawing.Point(3, 4)
        Me.rdSQL1x86.Name = "rdSQL1x86"
        Me.rdSQL1x86.Size = New System.Drawing.Size(42, 17)
        Me.rdSQL1x86.TabIndex = 4
        Me.rdSQL1x86.Text = "x86"
        Me.rdSQL1x86.UseVisualStyleBackColor = True
        '
        'rdSQL1x64
        '
        Me.rdSQL1x64.AutoSize = True
        Me.rdSQL1x64.Location = New System.Drawing.Point(3, 27)
        Me.rdSQL1x64.Name = "rdSQL1x64"
        Me.rdSQL1x64.Size = New System.Drawing.Size(42, 17)
        Me.rdSQL1x64.TabIndex = 5
        Me.rdSQL1x64.Text = "x64"
        Me.rdSQL1x64.UseVisualStyleBackColor = True
        '
        'chkSQLRunWithSystem
        '
        Me.chkSQLRunWithSystem.AutoSize = True
        Me.chkSQLRunWithSystem.Location = New System.Drawing.Point(269, 146)
        Me.chkSQLRunWithSystem.Name = "chkSQLRunWithSystem"
        Me.chkSQLRunWithSystem.Size = New System.Drawing.Size(157, 17)
        Me.chkSQLRunWithSystem.TabIndex = 15
        Me.chkSQLRunWithSystem.Text = "Run with SYSTEM account"
        Me.chkSQLRunWithSystem.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.pnSQL2x86x64)
        Me.TabPage3.Controls.Add(Me.chkStudioRunWithSystem)
        Me.TabPage3.Controls.Add(Me.rdStudio2008)
        Me.TabPage3.Controls.Add(Me.rdStudio2005)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(488, 258)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Install SQL Studio"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnSQL2x86x64
        '
        Me.pnSQL2x86x64.Controls.Add(Me.rdStudiox86)
        Me.pnSQL2x86x64.Controls.Add(Me.rdStudiox64)
        Me.pnSQL2x86x64.Location = New System.Drawing.Point(222, 16)
        Me.pnSQL2x86x64.Name = "pnSQL2x86x64"
        Me.pnSQL2x86x64.Size = New System.Drawing.Size(63, 49)
        Me.pnSQL2x86x64.TabIndex = 23
        '
        'rdStudiox86
        '
        Me.rdStudiox86.AutoSize = True
        Me.rdStudiox86.Location = New System.Drawing.Point(3, 3)
        Me.rdStudiox86.Name = "rdStudiox86"
        Me.rdStudiox86.Size = New System.Drawing.Size(42, 17)
        Me.rdStudiox86.TabIndex = 4
        Me.rdStudiox86.Text = "x86"
        Me.rdStudiox86.UseVisualStyleBackColor = True
        '
        'rdStudiox64
        '
        Me.rdStudiox64.AutoSize = True
        Me.rdStudiox64.Location = New System.Drawing.Point(3, 30)
        Me.rdStudiox64.Name = "rdStudiox64"
        Me.rdStudiox64.Size = New System.Drawing.Size(42, 17)
        Me.rdStudiox64.TabIndex = 5
        Me.rdStudiox64.Text = "x64"
        Me.rdStudiox64.UseVisualStyleBackColor = True
        '
        'chkStudioRunWithSystem
        '
        Me.chkStudioRunWithSystem.AutoSize = True
        Me.chkStudioRunWithSystem.Location = New System.Drawing.Point(292, 20)
        Me.chkStudioRunWithSystem.Name = "chkStudioRunWithSystem"
        Me.chkStudioRunWithSystem.Size = New System.Drawing.Size(157, 17)
        Me.chkStudioRunWithSystem.TabIndex = 16
        Me.chkStudioRunWithSystem.Text = "Run with SYSTEM account"
        Me.chkStudioRunWithSystem.UseVisualStyleBackColor = True
        '
        'rdStudio2008
        '
        Me.rdStudio2008.AutoSize = True
        Me.rdStudio2008.Location = New System.Drawing.Point(26, 48)
        Me.rdStudio2008.Name = "rdStudio2008"
        Me.rdStudio2008.Size = New System.Drawing.Size(171, 17)
        Me.rdStudio2008.TabIndex = 0
        Me.rdStudio2008.Text = "SQL Management Studio 2008"
        Me.rdStudio2008.UseVisualStyleBackColor = True
        '
        'rdStudio2005
        '
        Me.rdStudio2005.AutoSize = True
        Me.rdStudio2005.Location = New System.Drawing.Point(26, 20)
        Me.rdStudio2005.Name = "rdStudio2005"
        Me.rdStudio2005.Size = New System.Drawing.Size(171, 17)
        Me.rdStudio2005.TabIndex = 0
        Me.rdStudio2005.Text = "SQL Management Studio 2005"
        Me.rdStudio2005.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Controls.Add(Me.btnBrowseDotnet)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.txtDotnetFile)
        Me.TabPage2.Controls.Add(Me.chkDotnetRunWithSystem)
        Me.TabPage2.Controls.Add(Me.cboDotnet)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.lblWindows)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(488, 258)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "Install Dotnet"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(302, 44)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(177, 187)
        Me.TextBox2.TabIndex = 13
        Me.TextBox2.Text = "Lưu ý:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dotnet 2.0 dùng cho: M" &
            "IMOSA, BAMBOO, PANDA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dotnet 3.5 dùng" &
            " cho: SME 2010, 2012" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dotnet 4.0" &
            ", 4.5, 4.6, 4.7, ... dùng cho: DRAMEVIA AMIS ACT, SME2017, SME2015, CUKCUK"
        '
        'btnBrowseDotnet
        '
        Me.btnBrowseDotnet.Location = New System.Drawing.Point(266, 72)
        Me.btnBrowseDotnet.Name = "btnBrowseDotnet"
        Me.btnBrowseDotnet.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowseDotnet.TabIndex = 12
        Me.btnBrowseDotnet.Text = "..."
        Me.btnBrowseDotnet.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Setup file"
        '
        'txtDotnetFile
        '
        Me.txtDotnetFile.Location = New System.Drawing.Point(70, 74)
        Me.txtDotnetFile.Name = "txtDotnetFile"
        Me.txtDotnetFile.Size = New System.Drawing.Size(190, 20)
        Me.txtDotnetFile.TabIndex = 11
        '
        'chkDotnetRunWithSystem
        '
        Me.chkDotnetRunWithSystem.AutoSize = True
        Me.chkDotnetRunWithSystem.Location = New System.Drawing.Point(70, 104)
        Me.chkDotnetRunWithSystem.Name = "chkDotnetRunWithSystem"
        Me.chkDotnetRunWithSystem.Size = New System.Drawing.Size(157, 17)
        Me.chkDotnetRunWithSystem.TabIndex = 2
        Me.chkDotnetRunWithSystem.Text = "Run with SYSTEM account"
        Me.chkDotnetRunWithSystem.UseVisualStyleBackColor = True
        '
        'cboDotnet
        '
        Me.cboDotnet.FormattingEnabled = True
        Me.cboDotnet.Items.AddRange(New Object() {"Dotnet 2.0 SP1", "Dotnet 3.5", "Dotnet 4.0", "Dotnet 4.5", "Dotnet 4.5.2", "Dotnet 4.6", "Dotnet 4.6.2", "Dotnet 4.7"})
        Me.cboDotnet.Location = New System.Drawing.Point(70, 44)
        Me.cboDotnet.Name = "cboDotnet"
        Me.cboDotnet.Size = New System.Drawing.Size(226, 21)
        Me.cboDotnet.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Dotnet"
        '
        'lblWindows
        '
        Me.lblWindows.AutoSize = True
        Me.lblWindows.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.lblWindows.Location = New System.Drawing.Point(13, 17)
        Me.lblWindows.Name = "lblWindows"
        Me.lblWindows.Size = New System.Drawing.Size(58, 13)
        Me.lblWindows.TabIndex = 0
        Me.lblWindows.Text = "Windows"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnBrowseProgram)
        Me.TabPage4.Controls.Add(Me.Label6)
        Me.TabPage4.Controls.Add(Me.txtProgramFile)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(488, 258)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "Run program with SYSTEM account"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnBrowseProgram
        '
        Me.btnBrowseProgram.Location = New System.Drawing.Point(444, 13)
        Me.btnBrowseProgram.Name = "btnBrowseProgram"
        Me.btnBrowseProgram.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowseProgram.TabIndex = 15
        Me.btnBrowseProgram.Text = "..."
        Me.btnBrowseProgram.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Program file"
        '
        'txtProgramFile
        '
        Me.txtProgramFile.Location = New System.Drawing.Point(81, 15)
        Me.txtProgramFile.Name = "txtProgramFile"
        Me.txtProgramFile.Size = New System.Drawing.Size(357, 20)
        Me.txtProgramFile.TabIndex = 14
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.TextBox1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(488, 258)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "Install Root Certificates"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'lblDownload
        '
        Me.lblDownload.AutoSize = True
        Me.lblDownload.Location = New System.Drawing.Point(112, 315)
        Me.lblDownload.Name = "lblDownload"
        Me.lblDownload.Size = New System.Drawing.Size(0, 13)
        Me.lblDownload.TabIndex = 19
        Me.lblDownload.Visible = False
        '
        'btnInstall
        '
        Me.btnInstall.Location = New System.Drawing.Point(322, 292)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.Size = New System.Drawing.Size(75, 23)
        Me.btnInstall.TabIndex = 20
        Me.btnInstall.Text = "Install"
        Me.btnInstall.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(403, 292)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 21
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(115, 294)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(201, 18)
        Me.ProgressBar.TabIndex = 18
        Me.ProgressBar.Visible = False
        '
        'lblRunning
        '
        Me.lblRunning.AutoSize = True
        Me.lblRunning.Location = New System.Drawing.Point(14, 297)
        Me.lblRunning.Name = "lblRunning"
        Me.lblRunning.Size = New System.Drawing.Size(56, 13)
        Me.lblRunning.TabIndex = 17
        Me.lblRunning.Text = "Running..."
        Me.lblRunning.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(13, 13)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(461, 229)
        Me.TextBox1.TabIndex = 14
        Me.TextBox1.Text = "Tính năng cập nhật Root Certificates cho Windows." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dùng để fix lỗi khi truy cập dịch vụ Onlin" &
            "e DRAMEVIA báo lỗi: Kết nối của bạn không phải là kết nối riêng tư." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) &
            Global.Microsoft.VisualBasic.ChrW(10) & "Để cài đặt nhấn nút Install bên dưới."
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(493, 331)
        Me.Controls.Add(Me.lblDownload)
        Me.Controls.Add(Me.btnInstall)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.lblRunning)
        Me.Controls.Add(Me.tabMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DRAMEVIA Installer"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pn2K8SP.ResumeLayout(False)
        Me.pn2K8SP.PerformLayout()
        Me.pnSQL1_SP.ResumeLayout(False)
        Me.pnSQL1_SP.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.pnSQL1x86x64.ResumeLayout(False)
        Me.pnSQL1x86x64.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.pnSQL2x86x64.ResumeLayout(False)
        Me.pnSQL2x86x64.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
