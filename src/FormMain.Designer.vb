Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DeviceIDUpdate = New System.Windows.Forms.Label()
        Me.StatusUpdate = New System.Windows.Forms.Label()
        Me.btnFSUpdate = New System.Windows.Forms.Button()
        Me.chkEnvPreset = New System.Windows.Forms.CheckBox()
        Me.chkEraseData = New System.Windows.Forms.CheckBox()
        Me.btnRebootUpdate = New System.Windows.Forms.Button()
        Me.btnRSUpdate = New System.Windows.Forms.Button()
        Me.btnRFUpdate = New System.Windows.Forms.Button()
        Me.btnRefreshUpdate = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbUpdate = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.chkEraseDataFastboot = New System.Windows.Forms.CheckBox()
        Me.UnlockedFastboot = New System.Windows.Forms.Label()
        Me.DeviceIDFastboot = New System.Windows.Forms.Label()
        Me.StatusFastboot = New System.Windows.Forms.Label()
        Me.btnUnlockFastboot = New System.Windows.Forms.Button()
        Me.btnFSFastboot = New System.Windows.Forms.Button()
        Me.btnRSFastboot = New System.Windows.Forms.Button()
        Me.btnRFFastboot = New System.Windows.Forms.Button()
        Me.btnRBFastboot = New System.Windows.Forms.Button()
        Me.btnRefreshFbt = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbFastboot = New System.Windows.Forms.ComboBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.togSlot = New JCS.ToggleSwitch()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.UnlockedAdnl = New System.Windows.Forms.Label()
        Me.DeviceIDAdnl = New System.Windows.Forms.Label()
        Me.StatusAdnl = New System.Windows.Forms.Label()
        Me.btnCheckIdentity = New System.Windows.Forms.Button()
        Me.btnFSAdnl = New System.Windows.Forms.Button()
        Me.btnRSAdnl = New System.Windows.Forms.Button()
        Me.btnRFAdnl = New System.Windows.Forms.Button()
        Me.btnRBAdnl = New System.Windows.Forms.Button()
        Me.btnRefreshAdnl = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbAdnl = New System.Windows.Forms.ComboBox()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.togMode = New JCS.ToggleSwitch()
        Me.txtIP = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblManufacturer = New System.Windows.Forms.Label()
        Me.lblSdk = New System.Windows.Forms.Label()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.lblSerialNo = New System.Windows.Forms.Label()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnAddApk = New System.Windows.Forms.Button()
        Me.btnInstallApk = New System.Windows.Forms.Button()
        Me.btnRemoveApk = New System.Windows.Forms.Button()
        Me.btnRefreshApk = New System.Windows.Forms.Button()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.txtLogs = New System.Windows.Forms.RichTextBox()
        Me.lblLicenseStatus = New System.Windows.Forms.Label()
        Me.TimerAdbDetect = New System.Windows.Forms.Timer(Me.components)
        Me.bwInstallApk = New System.ComponentModel.BackgroundWorker()
        Me.bwUpdate = New System.ComponentModel.BackgroundWorker()
        Me.bwFastboot = New System.ComponentModel.BackgroundWorker()
        Me.bwAdnl = New System.ComponentModel.BackgroundWorker()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(851, 398)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Gray
        Me.TabPage1.Controls.Add(Me.DeviceIDUpdate)
        Me.TabPage1.Controls.Add(Me.StatusUpdate)
        Me.TabPage1.Controls.Add(Me.btnFSUpdate)
        Me.TabPage1.Controls.Add(Me.chkEnvPreset)
        Me.TabPage1.Controls.Add(Me.chkEraseData)
        Me.TabPage1.Controls.Add(Me.btnRebootUpdate)
        Me.TabPage1.Controls.Add(Me.btnRSUpdate)
        Me.TabPage1.Controls.Add(Me.btnRFUpdate)
        Me.TabPage1.Controls.Add(Me.btnRefreshUpdate)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.cmbUpdate)
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(843, 370)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "UPDATE"
        '
        'DeviceIDUpdate
        '
        Me.DeviceIDUpdate.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DeviceIDUpdate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DeviceIDUpdate.ForeColor = System.Drawing.Color.Red
        Me.DeviceIDUpdate.Location = New System.Drawing.Point(513, 9)
        Me.DeviceIDUpdate.Name = "DeviceIDUpdate"
        Me.DeviceIDUpdate.Size = New System.Drawing.Size(172, 23)
        Me.DeviceIDUpdate.TabIndex = 40
        Me.DeviceIDUpdate.Text = "DISCONNECT"
        Me.DeviceIDUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusUpdate
        '
        Me.StatusUpdate.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.StatusUpdate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusUpdate.ForeColor = System.Drawing.Color.Red
        Me.StatusUpdate.Location = New System.Drawing.Point(314, 9)
        Me.StatusUpdate.Name = "StatusUpdate"
        Me.StatusUpdate.Size = New System.Drawing.Size(134, 23)
        Me.StatusUpdate.TabIndex = 39
        Me.StatusUpdate.Text = "DISCONNECT"
        Me.StatusUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnFSUpdate
        '
        Me.btnFSUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.btnFSUpdate.Location = New System.Drawing.Point(710, 287)
        Me.btnFSUpdate.Name = "btnFSUpdate"
        Me.btnFSUpdate.Size = New System.Drawing.Size(125, 29)
        Me.btnFSUpdate.TabIndex = 38
        Me.btnFSUpdate.Text = "Flash Selected"
        Me.btnFSUpdate.UseVisualStyleBackColor = False
        '
        'chkEnvPreset
        '
        Me.chkEnvPreset.AutoSize = True
        Me.chkEnvPreset.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.chkEnvPreset.Location = New System.Drawing.Point(124, 49)
        Me.chkEnvPreset.Name = "chkEnvPreset"
        Me.chkEnvPreset.Size = New System.Drawing.Size(124, 19)
        Me.chkEnvPreset.TabIndex = 37
        Me.chkEnvPreset.Text = "Device Env Preset"
        Me.chkEnvPreset.UseVisualStyleBackColor = True
        '
        'chkEraseData
        '
        Me.chkEraseData.AutoSize = True
        Me.chkEraseData.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.chkEraseData.Location = New System.Drawing.Point(17, 49)
        Me.chkEraseData.Name = "chkEraseData"
        Me.chkEraseData.Size = New System.Drawing.Size(87, 19)
        Me.chkEraseData.TabIndex = 36
        Me.chkEraseData.Text = "Erase Data"
        Me.chkEraseData.UseVisualStyleBackColor = True
        '
        'btnRebootUpdate
        '
        Me.btnRebootUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.btnRebootUpdate.Location = New System.Drawing.Point(710, 112)
        Me.btnRebootUpdate.Name = "btnRebootUpdate"
        Me.btnRebootUpdate.Size = New System.Drawing.Size(125, 29)
        Me.btnRebootUpdate.TabIndex = 35
        Me.btnRebootUpdate.Text = "Reboot Update"
        Me.btnRebootUpdate.UseVisualStyleBackColor = False
        '
        'btnRSUpdate
        '
        Me.btnRSUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.btnRSUpdate.Location = New System.Drawing.Point(710, 176)
        Me.btnRSUpdate.Name = "btnRSUpdate"
        Me.btnRSUpdate.Size = New System.Drawing.Size(125, 29)
        Me.btnRSUpdate.TabIndex = 33
        Me.btnRSUpdate.Text = "Reboot System"
        Me.btnRSUpdate.UseVisualStyleBackColor = False
        '
        'btnRFUpdate
        '
        Me.btnRFUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.btnRFUpdate.Location = New System.Drawing.Point(710, 144)
        Me.btnRFUpdate.Name = "btnRFUpdate"
        Me.btnRFUpdate.Size = New System.Drawing.Size(125, 29)
        Me.btnRFUpdate.TabIndex = 32
        Me.btnRFUpdate.Text = "Reboot Fastboot"
        Me.btnRFUpdate.UseVisualStyleBackColor = False
        '
        'btnRefreshUpdate
        '
        Me.btnRefreshUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.btnRefreshUpdate.Location = New System.Drawing.Point(710, 78)
        Me.btnRefreshUpdate.Name = "btnRefreshUpdate"
        Me.btnRefreshUpdate.Size = New System.Drawing.Size(125, 29)
        Me.btnRefreshUpdate.TabIndex = 30
        Me.btnRefreshUpdate.Text = "Refresh"
        Me.btnRefreshUpdate.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label8.Location = New System.Drawing.Point(473, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 15)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "ID"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label9.Location = New System.Drawing.Point(257, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 15)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Status"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label2.Location = New System.Drawing.Point(12, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Select Firmware"
        '
        'cmbUpdate
        '
        Me.cmbUpdate.BackColor = System.Drawing.SystemColors.MenuText
        Me.cmbUpdate.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmbUpdate.FormattingEnabled = True
        Me.cmbUpdate.Location = New System.Drawing.Point(114, 9)
        Me.cmbUpdate.Name = "cmbUpdate"
        Me.cmbUpdate.Size = New System.Drawing.Size(121, 23)
        Me.cmbUpdate.TabIndex = 4
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(8, 74)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(682, 283)
        Me.DataGridView1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Gray
        Me.TabPage2.Controls.Add(Me.chkEraseDataFastboot)
        Me.TabPage2.Controls.Add(Me.UnlockedFastboot)
        Me.TabPage2.Controls.Add(Me.DeviceIDFastboot)
        Me.TabPage2.Controls.Add(Me.StatusFastboot)
        Me.TabPage2.Controls.Add(Me.btnUnlockFastboot)
        Me.TabPage2.Controls.Add(Me.btnFSFastboot)
        Me.TabPage2.Controls.Add(Me.btnRSFastboot)
        Me.TabPage2.Controls.Add(Me.btnRFFastboot)
        Me.TabPage2.Controls.Add(Me.btnRBFastboot)
        Me.TabPage2.Controls.Add(Me.btnRefreshFbt)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.cmbFastboot)
        Me.TabPage2.Controls.Add(Me.DataGridView2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(843, 370)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "FASTBOOT"
        '
        'chkEraseDataFastboot
        '
        Me.chkEraseDataFastboot.AutoSize = True
        Me.chkEraseDataFastboot.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.chkEraseDataFastboot.Location = New System.Drawing.Point(17, 49)
        Me.chkEraseDataFastboot.Name = "chkEraseDataFastboot"
        Me.chkEraseDataFastboot.Size = New System.Drawing.Size(100, 19)
        Me.chkEraseDataFastboot.TabIndex = 45
        Me.chkEraseDataFastboot.Text = "Factory Reset"
        Me.chkEraseDataFastboot.UseVisualStyleBackColor = True
        '
        'UnlockedFastboot
        '
        Me.UnlockedFastboot.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.UnlockedFastboot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UnlockedFastboot.ForeColor = System.Drawing.Color.Red
        Me.UnlockedFastboot.Location = New System.Drawing.Point(513, 38)
        Me.UnlockedFastboot.Name = "UnlockedFastboot"
        Me.UnlockedFastboot.Size = New System.Drawing.Size(172, 23)
        Me.UnlockedFastboot.TabIndex = 43
        Me.UnlockedFastboot.Text = "-"
        Me.UnlockedFastboot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DeviceIDFastboot
        '
        Me.DeviceIDFastboot.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DeviceIDFastboot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DeviceIDFastboot.ForeColor = System.Drawing.Color.Red
        Me.DeviceIDFastboot.Location = New System.Drawing.Point(513, 9)
        Me.DeviceIDFastboot.Name = "DeviceIDFastboot"
        Me.DeviceIDFastboot.Size = New System.Drawing.Size(172, 23)
        Me.DeviceIDFastboot.TabIndex = 42
        Me.DeviceIDFastboot.Text = "-"
        Me.DeviceIDFastboot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusFastboot
        '
        Me.StatusFastboot.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.StatusFastboot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusFastboot.ForeColor = System.Drawing.Color.Red
        Me.StatusFastboot.Location = New System.Drawing.Point(314, 9)
        Me.StatusFastboot.Name = "StatusFastboot"
        Me.StatusFastboot.Size = New System.Drawing.Size(134, 23)
        Me.StatusFastboot.TabIndex = 41
        Me.StatusFastboot.Text = "DISCONNECT"
        Me.StatusFastboot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnUnlockFastboot
        '
        Me.btnUnlockFastboot.BackColor = System.Drawing.SystemColors.Control
        Me.btnUnlockFastboot.Location = New System.Drawing.Point(710, 112)
        Me.btnUnlockFastboot.Name = "btnUnlockFastboot"
        Me.btnUnlockFastboot.Size = New System.Drawing.Size(125, 29)
        Me.btnUnlockFastboot.TabIndex = 29
        Me.btnUnlockFastboot.Text = "Unlock Bootloader"
        Me.btnUnlockFastboot.UseVisualStyleBackColor = False
        '
        'btnFSFastboot
        '
        Me.btnFSFastboot.BackColor = System.Drawing.SystemColors.Control
        Me.btnFSFastboot.Location = New System.Drawing.Point(710, 287)
        Me.btnFSFastboot.Name = "btnFSFastboot"
        Me.btnFSFastboot.Size = New System.Drawing.Size(125, 29)
        Me.btnFSFastboot.TabIndex = 28
        Me.btnFSFastboot.Text = "Flash Selected"
        Me.btnFSFastboot.UseVisualStyleBackColor = False
        '
        'btnRSFastboot
        '
        Me.btnRSFastboot.BackColor = System.Drawing.SystemColors.Control
        Me.btnRSFastboot.Location = New System.Drawing.Point(710, 208)
        Me.btnRSFastboot.Name = "btnRSFastboot"
        Me.btnRSFastboot.Size = New System.Drawing.Size(125, 29)
        Me.btnRSFastboot.TabIndex = 27
        Me.btnRSFastboot.Text = "Reboot System"
        Me.btnRSFastboot.UseVisualStyleBackColor = False
        '
        'btnRFFastboot
        '
        Me.btnRFFastboot.BackColor = System.Drawing.SystemColors.Control
        Me.btnRFFastboot.Location = New System.Drawing.Point(710, 176)
        Me.btnRFFastboot.Name = "btnRFFastboot"
        Me.btnRFFastboot.Size = New System.Drawing.Size(125, 29)
        Me.btnRFFastboot.TabIndex = 26
        Me.btnRFFastboot.Text = "Reboot Fastboot"
        Me.btnRFFastboot.UseVisualStyleBackColor = False
        '
        'btnRBFastboot
        '
        Me.btnRBFastboot.BackColor = System.Drawing.SystemColors.Control
        Me.btnRBFastboot.Location = New System.Drawing.Point(710, 144)
        Me.btnRBFastboot.Name = "btnRBFastboot"
        Me.btnRBFastboot.Size = New System.Drawing.Size(125, 29)
        Me.btnRBFastboot.TabIndex = 25
        Me.btnRBFastboot.Text = "Reboot Bootloader"
        Me.btnRBFastboot.UseVisualStyleBackColor = False
        '
        'btnRefreshFbt
        '
        Me.btnRefreshFbt.BackColor = System.Drawing.SystemColors.Control
        Me.btnRefreshFbt.Location = New System.Drawing.Point(710, 78)
        Me.btnRefreshFbt.Name = "btnRefreshFbt"
        Me.btnRefreshFbt.Size = New System.Drawing.Size(125, 29)
        Me.btnRefreshFbt.TabIndex = 24
        Me.btnRefreshFbt.Text = "Refresh"
        Me.btnRefreshFbt.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label11.Location = New System.Drawing.Point(403, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 15)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Status Bootloader"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label6.Location = New System.Drawing.Point(473, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(19, 15)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "ID"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label7.Location = New System.Drawing.Point(257, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 15)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Status"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label3.Location = New System.Drawing.Point(12, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Select Firmware"
        '
        'cmbFastboot
        '
        Me.cmbFastboot.BackColor = System.Drawing.SystemColors.InfoText
        Me.cmbFastboot.ForeColor = System.Drawing.Color.White
        Me.cmbFastboot.FormattingEnabled = True
        Me.cmbFastboot.Location = New System.Drawing.Point(114, 9)
        Me.cmbFastboot.Name = "cmbFastboot"
        Me.cmbFastboot.Size = New System.Drawing.Size(121, 23)
        Me.cmbFastboot.TabIndex = 4
        '
        'DataGridView2
        '
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(8, 74)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(682, 283)
        Me.DataGridView2.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Gray
        Me.TabPage3.Controls.Add(Me.togSlot)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.UnlockedAdnl)
        Me.TabPage3.Controls.Add(Me.DeviceIDAdnl)
        Me.TabPage3.Controls.Add(Me.StatusAdnl)
        Me.TabPage3.Controls.Add(Me.btnCheckIdentity)
        Me.TabPage3.Controls.Add(Me.btnFSAdnl)
        Me.TabPage3.Controls.Add(Me.btnRSAdnl)
        Me.TabPage3.Controls.Add(Me.btnRFAdnl)
        Me.TabPage3.Controls.Add(Me.btnRBAdnl)
        Me.TabPage3.Controls.Add(Me.btnRefreshAdnl)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.cmbAdnl)
        Me.TabPage3.Controls.Add(Me.DataGridView3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(843, 370)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "ADNL"
        '
        'togSlot
        '
        Me.togSlot.BackColor = System.Drawing.Color.Transparent
        Me.togSlot.Location = New System.Drawing.Point(114, 45)
        Me.togSlot.Name = "togSlot"
        Me.togSlot.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.togSlot.OffForeColor = System.Drawing.SystemColors.Highlight
        Me.togSlot.OffText = "SLOT B"
        Me.togSlot.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.togSlot.OnForeColor = System.Drawing.Color.Maroon
        Me.togSlot.OnText = "SLOT A"
        Me.togSlot.Size = New System.Drawing.Size(121, 23)
        Me.togSlot.Style = JCS.ToggleSwitch.ToggleSwitchStyle.Modern
        Me.togSlot.TabIndex = 70
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label16.Location = New System.Drawing.Point(403, 40)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(104, 15)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "Status Bootloader"
        '
        'UnlockedAdnl
        '
        Me.UnlockedAdnl.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.UnlockedAdnl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UnlockedAdnl.ForeColor = System.Drawing.Color.Red
        Me.UnlockedAdnl.Location = New System.Drawing.Point(513, 38)
        Me.UnlockedAdnl.Name = "UnlockedAdnl"
        Me.UnlockedAdnl.Size = New System.Drawing.Size(172, 23)
        Me.UnlockedAdnl.TabIndex = 46
        Me.UnlockedAdnl.Text = "-"
        Me.UnlockedAdnl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DeviceIDAdnl
        '
        Me.DeviceIDAdnl.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DeviceIDAdnl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DeviceIDAdnl.ForeColor = System.Drawing.Color.Red
        Me.DeviceIDAdnl.Location = New System.Drawing.Point(513, 9)
        Me.DeviceIDAdnl.Name = "DeviceIDAdnl"
        Me.DeviceIDAdnl.Size = New System.Drawing.Size(172, 23)
        Me.DeviceIDAdnl.TabIndex = 45
        Me.DeviceIDAdnl.Text = "-"
        Me.DeviceIDAdnl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusAdnl
        '
        Me.StatusAdnl.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.StatusAdnl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusAdnl.ForeColor = System.Drawing.Color.Red
        Me.StatusAdnl.Location = New System.Drawing.Point(314, 9)
        Me.StatusAdnl.Name = "StatusAdnl"
        Me.StatusAdnl.Size = New System.Drawing.Size(134, 23)
        Me.StatusAdnl.TabIndex = 44
        Me.StatusAdnl.Text = "DISCONNECT"
        Me.StatusAdnl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCheckIdentity
        '
        Me.btnCheckIdentity.BackColor = System.Drawing.SystemColors.Control
        Me.btnCheckIdentity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCheckIdentity.Location = New System.Drawing.Point(710, 112)
        Me.btnCheckIdentity.Name = "btnCheckIdentity"
        Me.btnCheckIdentity.Size = New System.Drawing.Size(125, 29)
        Me.btnCheckIdentity.TabIndex = 23
        Me.btnCheckIdentity.Text = "Check Identity"
        Me.btnCheckIdentity.UseVisualStyleBackColor = False
        '
        'btnFSAdnl
        '
        Me.btnFSAdnl.BackColor = System.Drawing.SystemColors.Control
        Me.btnFSAdnl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFSAdnl.Location = New System.Drawing.Point(710, 287)
        Me.btnFSAdnl.Name = "btnFSAdnl"
        Me.btnFSAdnl.Size = New System.Drawing.Size(125, 29)
        Me.btnFSAdnl.TabIndex = 22
        Me.btnFSAdnl.Text = "Flash Selected"
        Me.btnFSAdnl.UseVisualStyleBackColor = False
        '
        'btnRSAdnl
        '
        Me.btnRSAdnl.BackColor = System.Drawing.SystemColors.Control
        Me.btnRSAdnl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRSAdnl.Location = New System.Drawing.Point(710, 208)
        Me.btnRSAdnl.Name = "btnRSAdnl"
        Me.btnRSAdnl.Size = New System.Drawing.Size(125, 29)
        Me.btnRSAdnl.TabIndex = 21
        Me.btnRSAdnl.Text = "Reboot System"
        Me.btnRSAdnl.UseVisualStyleBackColor = False
        '
        'btnRFAdnl
        '
        Me.btnRFAdnl.BackColor = System.Drawing.SystemColors.Control
        Me.btnRFAdnl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRFAdnl.Location = New System.Drawing.Point(710, 176)
        Me.btnRFAdnl.Name = "btnRFAdnl"
        Me.btnRFAdnl.Size = New System.Drawing.Size(125, 29)
        Me.btnRFAdnl.TabIndex = 20
        Me.btnRFAdnl.Text = "Reboot Fastboot"
        Me.btnRFAdnl.UseVisualStyleBackColor = False
        '
        'btnRBAdnl
        '
        Me.btnRBAdnl.BackColor = System.Drawing.SystemColors.Control
        Me.btnRBAdnl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRBAdnl.Location = New System.Drawing.Point(710, 144)
        Me.btnRBAdnl.Name = "btnRBAdnl"
        Me.btnRBAdnl.Size = New System.Drawing.Size(125, 29)
        Me.btnRBAdnl.TabIndex = 12
        Me.btnRBAdnl.Text = "Reboot Bootloader"
        Me.btnRBAdnl.UseVisualStyleBackColor = False
        '
        'btnRefreshAdnl
        '
        Me.btnRefreshAdnl.BackColor = System.Drawing.SystemColors.Control
        Me.btnRefreshAdnl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRefreshAdnl.Location = New System.Drawing.Point(710, 78)
        Me.btnRefreshAdnl.Name = "btnRefreshAdnl"
        Me.btnRefreshAdnl.Size = New System.Drawing.Size(125, 29)
        Me.btnRefreshAdnl.TabIndex = 11
        Me.btnRefreshAdnl.Text = "Refresh"
        Me.btnRefreshAdnl.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label10.Location = New System.Drawing.Point(17, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 15)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Slot Current"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label5.Location = New System.Drawing.Point(473, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 15)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "ID"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label4.Location = New System.Drawing.Point(257, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Status"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Select Firmware"
        '
        'cmbAdnl
        '
        Me.cmbAdnl.BackColor = System.Drawing.Color.Black
        Me.cmbAdnl.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmbAdnl.FormattingEnabled = True
        Me.cmbAdnl.Location = New System.Drawing.Point(114, 9)
        Me.cmbAdnl.Name = "cmbAdnl"
        Me.cmbAdnl.Size = New System.Drawing.Size(121, 23)
        Me.cmbAdnl.TabIndex = 2
        '
        'DataGridView3
        '
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Location = New System.Drawing.Point(8, 74)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(682, 283)
        Me.DataGridView3.TabIndex = 1
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Gray
        Me.TabPage4.Controls.Add(Me.GroupBox2)
        Me.TabPage4.Controls.Add(Me.GroupBox1)
        Me.TabPage4.Controls.Add(Me.btnAddApk)
        Me.TabPage4.Controls.Add(Me.btnInstallApk)
        Me.TabPage4.Controls.Add(Me.btnRemoveApk)
        Me.TabPage4.Controls.Add(Me.btnRefreshApk)
        Me.TabPage4.Controls.Add(Me.DataGridView4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(843, 370)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "INSTALL APK"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblStatus)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.togMode)
        Me.GroupBox2.Controls.Add(Me.txtIP)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.GroupBox2.Location = New System.Drawing.Point(530, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(305, 96)
        Me.GroupBox2.TabIndex = 81
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Setting Config"
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(165, 53)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(126, 23)
        Me.lblStatus.TabIndex = 61
        Me.lblStatus.Text = "DISCONNECT"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label17.Location = New System.Drawing.Point(119, 25)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(18, 15)
        Me.Label17.TabIndex = 47
        Me.Label17.Text = "IP"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label12.Location = New System.Drawing.Point(40, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 15)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "Mode "
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label19.Location = New System.Drawing.Point(119, 57)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 15)
        Me.Label19.TabIndex = 62
        Me.Label19.Text = "Status"
        '
        'togMode
        '
        Me.togMode.BackColor = System.Drawing.Color.Transparent
        Me.togMode.Checked = True
        Me.togMode.Location = New System.Drawing.Point(21, 53)
        Me.togMode.Name = "togMode"
        Me.togMode.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.togMode.OffForeColor = System.Drawing.SystemColors.Highlight
        Me.togMode.OffText = "USB"
        Me.togMode.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.togMode.OnForeColor = System.Drawing.Color.Maroon
        Me.togMode.OnText = "WiFi"
        Me.togMode.Size = New System.Drawing.Size(92, 23)
        Me.togMode.Style = JCS.ToggleSwitch.ToggleSwitchStyle.Modern
        Me.togMode.TabIndex = 69
        '
        'txtIP
        '
        Me.txtIP.Location = New System.Drawing.Point(165, 25)
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(126, 21)
        Me.txtIP.TabIndex = 66
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblManufacturer)
        Me.GroupBox1.Controls.Add(Me.lblSdk)
        Me.GroupBox1.Controls.Add(Me.lblModel)
        Me.GroupBox1.Controls.Add(Me.lblSerialNo)
        Me.GroupBox1.Controls.Add(Me.lblProduct)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.lblVersion)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(504, 99)
        Me.GroupBox1.TabIndex = 80
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Information Device"
        '
        'lblManufacturer
        '
        Me.lblManufacturer.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblManufacturer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblManufacturer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblManufacturer.ForeColor = System.Drawing.Color.Lime
        Me.lblManufacturer.Location = New System.Drawing.Point(91, 62)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(162, 19)
        Me.lblManufacturer.TabIndex = 77
        Me.lblManufacturer.Text = "-"
        Me.lblManufacturer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSdk
        '
        Me.lblSdk.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblSdk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSdk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSdk.ForeColor = System.Drawing.Color.Lime
        Me.lblSdk.Location = New System.Drawing.Point(326, 62)
        Me.lblSdk.Name = "lblSdk"
        Me.lblSdk.Size = New System.Drawing.Size(162, 19)
        Me.lblSdk.TabIndex = 79
        Me.lblSdk.Text = "-"
        Me.lblSdk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblModel
        '
        Me.lblModel.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblModel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblModel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModel.ForeColor = System.Drawing.Color.Lime
        Me.lblModel.Location = New System.Drawing.Point(91, 40)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(162, 19)
        Me.lblModel.TabIndex = 56
        Me.lblModel.Text = "-"
        Me.lblModel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSerialNo
        '
        Me.lblSerialNo.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblSerialNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSerialNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialNo.ForeColor = System.Drawing.Color.Lime
        Me.lblSerialNo.Location = New System.Drawing.Point(326, 18)
        Me.lblSerialNo.Name = "lblSerialNo"
        Me.lblSerialNo.Size = New System.Drawing.Size(162, 19)
        Me.lblSerialNo.TabIndex = 78
        Me.lblSerialNo.Text = "-"
        Me.lblSerialNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProduct
        '
        Me.lblProduct.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblProduct.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduct.ForeColor = System.Drawing.Color.Lime
        Me.lblProduct.Location = New System.Drawing.Point(91, 19)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(162, 19)
        Me.lblProduct.TabIndex = 57
        Me.lblProduct.Text = "-"
        Me.lblProduct.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label22.Location = New System.Drawing.Point(259, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(61, 15)
        Me.Label22.TabIndex = 76
        Me.Label22.Text = "Serial No."
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Lime
        Me.lblVersion.Location = New System.Drawing.Point(326, 40)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(162, 19)
        Me.lblVersion.TabIndex = 67
        Me.lblVersion.Text = "-"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label15.Location = New System.Drawing.Point(6, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 15)
        Me.Label15.TabIndex = 64
        Me.Label15.Text = "Model"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label14.Location = New System.Drawing.Point(261, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 15)
        Me.Label14.TabIndex = 74
        Me.Label14.Text = "SDK"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label20.Location = New System.Drawing.Point(6, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(40, 15)
        Me.Label20.TabIndex = 65
        Me.Label20.Text = "Brand"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label13.Location = New System.Drawing.Point(6, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 15)
        Me.Label13.TabIndex = 72
        Me.Label13.Text = "Manufacturer"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label21.Location = New System.Drawing.Point(261, 40)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(24, 15)
        Me.Label21.TabIndex = 68
        Me.Label21.Text = "OS"
        '
        'btnAddApk
        '
        Me.btnAddApk.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddApk.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnAddApk.Location = New System.Drawing.Point(710, 142)
        Me.btnAddApk.Name = "btnAddApk"
        Me.btnAddApk.Size = New System.Drawing.Size(125, 29)
        Me.btnAddApk.TabIndex = 54
        Me.btnAddApk.Text = "Add APK"
        Me.btnAddApk.UseVisualStyleBackColor = False
        '
        'btnInstallApk
        '
        Me.btnInstallApk.BackColor = System.Drawing.SystemColors.Control
        Me.btnInstallApk.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnInstallApk.Location = New System.Drawing.Point(710, 317)
        Me.btnInstallApk.Name = "btnInstallApk"
        Me.btnInstallApk.Size = New System.Drawing.Size(125, 29)
        Me.btnInstallApk.TabIndex = 53
        Me.btnInstallApk.Text = "Install Selected"
        Me.btnInstallApk.UseVisualStyleBackColor = False
        '
        'btnRemoveApk
        '
        Me.btnRemoveApk.BackColor = System.Drawing.SystemColors.Control
        Me.btnRemoveApk.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnRemoveApk.Location = New System.Drawing.Point(710, 174)
        Me.btnRemoveApk.Name = "btnRemoveApk"
        Me.btnRemoveApk.Size = New System.Drawing.Size(125, 29)
        Me.btnRemoveApk.TabIndex = 50
        Me.btnRemoveApk.Text = "Remove APK"
        Me.btnRemoveApk.UseVisualStyleBackColor = False
        '
        'btnRefreshApk
        '
        Me.btnRefreshApk.BackColor = System.Drawing.SystemColors.Control
        Me.btnRefreshApk.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnRefreshApk.Location = New System.Drawing.Point(710, 108)
        Me.btnRefreshApk.Name = "btnRefreshApk"
        Me.btnRefreshApk.Size = New System.Drawing.Size(125, 29)
        Me.btnRefreshApk.TabIndex = 49
        Me.btnRefreshApk.Text = "Refresh"
        Me.btnRefreshApk.UseVisualStyleBackColor = False
        '
        'DataGridView4
        '
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Location = New System.Drawing.Point(8, 108)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.Size = New System.Drawing.Size(682, 249)
        Me.DataGridView4.TabIndex = 0
        '
        'txtLogs
        '
        Me.txtLogs.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.txtLogs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLogs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLogs.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.txtLogs.Location = New System.Drawing.Point(12, 415)
        Me.txtLogs.Name = "txtLogs"
        Me.txtLogs.Size = New System.Drawing.Size(829, 144)
        Me.txtLogs.TabIndex = 1
        Me.txtLogs.Text = ""
        '
        'lblLicenseStatus
        '
        Me.lblLicenseStatus.AutoSize = True
        Me.lblLicenseStatus.Location = New System.Drawing.Point(400, 562)
        Me.lblLicenseStatus.Name = "lblLicenseStatus"
        Me.lblLicenseStatus.Size = New System.Drawing.Size(53, 15)
        Me.lblLicenseStatus.TabIndex = 2
        Me.lblLicenseStatus.Text = "License:"
        '
        'TimerAdbDetect
        '
        Me.TimerAdbDetect.Interval = 3000
        '
        'bwInstallApk
        '
        Me.bwInstallApk.WorkerReportsProgress = True
        '
        'bwUpdate
        '
        Me.bwUpdate.WorkerReportsProgress = True
        '
        'bwFastboot
        '
        Me.bwFastboot.WorkerReportsProgress = True
        '
        'bwAdnl
        '
        Me.bwAdnl.WorkerReportsProgress = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(851, 581)
        Me.Controls.Add(Me.lblLicenseStatus)
        Me.Controls.Add(Me.txtLogs)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VALTATRO Multi Tools Flasher Lite"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
