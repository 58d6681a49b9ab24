Partial Class Form_Boot_18F
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Boot_18F))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Text_NomeFile = New System.Windows.Forms.TextBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.LB_FileStatus = New System.Windows.Forms.Label
        Me.File_PictureBox = New System.Windows.Forms.PictureBox
        Me.ToolStripFile = New System.Windows.Forms.ToolStrip
        Me.TSB_Open = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_UpdateAll = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_VerifyAll = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.StatusStrip_File = New System.Windows.Forms.StatusStrip
        Me.Device_ADD_Picture = New System.Windows.Forms.PictureBox
        Me.Device_MEM_Picture = New System.Windows.Forms.PictureBox
        Me.Device_CPU_Picture = New System.Windows.Forms.PictureBox
        Me.PROGBAR_Device = New System.Windows.Forms.ProgressBar
        Me.LB_DeviceStatus = New System.Windows.Forms.Label
        Me.ToolStripDevice = New System.Windows.Forms.ToolStrip
        Me.TSB_Connect = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_Backup = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_Go = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.StatusStrip_Device = New System.Windows.Forms.StatusStrip
        Me.TSSB_PortaCom = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSSB_SpeedCom = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSSB_Led_TX = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSSB_Led_RX = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSSB_Led_ERR = New System.Windows.Forms.ToolStripStatusLabel
        Me.TSSB_Bar = New System.Windows.Forms.ToolStripStatusLabel
        Me.ContextMenuStrip_CPU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_CPU_Disconnect = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_CPU_Backup = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_CPU_VerifyAll = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_CPU_Update = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_CPU_Go = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.File_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripFile.SuspendLayout()
        CType(Me.Device_ADD_Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Device_MEM_Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Device_CPU_Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripDevice.SuspendLayout()
        Me.StatusStrip_Device.SuspendLayout()
        Me.ContextMenuStrip_CPU.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Text_NomeFile
        '
        Me.Text_NomeFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_NomeFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.Text_NomeFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_NomeFile.Location = New System.Drawing.Point(0, 0)
        Me.Text_NomeFile.Name = "Text_NomeFile"
        Me.Text_NomeFile.ReadOnly = True
        Me.Text_NomeFile.Size = New System.Drawing.Size(630, 20)
        Me.Text_NomeFile.TabIndex = 6
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 20)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.SplitContainer1.Panel1.Controls.Add(Me.LB_FileStatus)
        Me.SplitContainer1.Panel1.Controls.Add(Me.File_PictureBox)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStripFile)
        Me.SplitContainer1.Panel1.Controls.Add(Me.StatusStrip_File)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitContainer1.Panel2.Controls.Add(Me.Device_ADD_Picture)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Device_MEM_Picture)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Device_CPU_Picture)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PROGBAR_Device)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LB_DeviceStatus)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStripDevice)
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusStrip_Device)
        Me.SplitContainer1.Size = New System.Drawing.Size(630, 415)
        Me.SplitContainer1.SplitterDistance = 315
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 7
        '
        'LB_FileStatus
        '
        Me.LB_FileStatus.BackColor = System.Drawing.Color.Transparent
        Me.LB_FileStatus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_FileStatus.Location = New System.Drawing.Point(63, 317)
        Me.LB_FileStatus.Name = "LB_FileStatus"
        Me.LB_FileStatus.Size = New System.Drawing.Size(245, 18)
        Me.LB_FileStatus.TabIndex = 12
        Me.LB_FileStatus.Text = "Label1"
        Me.LB_FileStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'File_PictureBox
        '
        Me.File_PictureBox.Image = My.Resources.Resources.document_plain
        Me.File_PictureBox.Location = New System.Drawing.Point(156, 338)
        Me.File_PictureBox.Name = "File_PictureBox"
        Me.File_PictureBox.Size = New System.Drawing.Size(48, 48)
        Me.File_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.File_PictureBox.TabIndex = 9
        Me.File_PictureBox.TabStop = False
        '
        'ToolStripFile
        '
        Me.ToolStripFile.AutoSize = False
        Me.ToolStripFile.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStripFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Open, Me.ToolStripSeparator1, Me.TSB_UpdateAll, Me.ToolStripSeparator4, Me.TSB_VerifyAll, Me.ToolStripSeparator7})
        Me.ToolStripFile.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripFile.Name = "ToolStripFile"
        Me.ToolStripFile.Size = New System.Drawing.Size(62, 389)
        Me.ToolStripFile.TabIndex = 8
        Me.ToolStripFile.Text = "ToolStrip1"
        Me.ToolStripFile.Visible = False
        '
        'TSB_Open
        '
        Me.TSB_Open.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Open.Image = My.Resources.Resources.folder_out
        Me.TSB_Open.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Open.Name = "TSB_Open"
        Me.TSB_Open.Size = New System.Drawing.Size(60, 52)
        Me.TSB_Open.Text = "Open"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(60, 6)
        '
        'TSB_UpdateAll
        '
        Me.TSB_UpdateAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_UpdateAll.Image = My.Resources.Resources.flash
        Me.TSB_UpdateAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_UpdateAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_UpdateAll.Name = "TSB_UpdateAll"
        Me.TSB_UpdateAll.Size = New System.Drawing.Size(60, 52)
        Me.TSB_UpdateAll.Text = "Update All"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(60, 6)
        '
        'TSB_VerifyAll
        '
        Me.TSB_VerifyAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_VerifyAll.Image = My.Resources.Resources.Confronta
        Me.TSB_VerifyAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_VerifyAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_VerifyAll.Name = "TSB_VerifyAll"
        Me.TSB_VerifyAll.Size = New System.Drawing.Size(60, 52)
        Me.TSB_VerifyAll.Text = "Verify All"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(60, 6)
        '
        'StatusStrip_File
        '
        Me.StatusStrip_File.Location = New System.Drawing.Point(0, 389)
        Me.StatusStrip_File.Name = "StatusStrip_File"
        Me.StatusStrip_File.Size = New System.Drawing.Size(311, 22)
        Me.StatusStrip_File.TabIndex = 7
        Me.StatusStrip_File.Text = "StatusStrip2"
        '
        'Device_ADD_Picture
        '
        Me.Device_ADD_Picture.Image = My.Resources.Resources.add3
        Me.Device_ADD_Picture.Location = New System.Drawing.Point(98, 338)
        Me.Device_ADD_Picture.Name = "Device_ADD_Picture"
        Me.Device_ADD_Picture.Size = New System.Drawing.Size(51, 48)
        Me.Device_ADD_Picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Device_ADD_Picture.TabIndex = 17
        Me.Device_ADD_Picture.TabStop = False
        '
        'Device_MEM_Picture
        '
        Me.Device_MEM_Picture.Image = My.Resources.Resources.Memory
        Me.Device_MEM_Picture.Location = New System.Drawing.Point(155, 338)
        Me.Device_MEM_Picture.Name = "Device_MEM_Picture"
        Me.Device_MEM_Picture.Size = New System.Drawing.Size(48, 48)
        Me.Device_MEM_Picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Device_MEM_Picture.TabIndex = 14
        Me.Device_MEM_Picture.TabStop = False
        '
        'Device_CPU_Picture
        '
        Me.Device_CPU_Picture.Image = My.Resources.Resources.cpu
        Me.Device_CPU_Picture.Location = New System.Drawing.Point(47, 338)
        Me.Device_CPU_Picture.Name = "Device_CPU_Picture"
        Me.Device_CPU_Picture.Size = New System.Drawing.Size(48, 48)
        Me.Device_CPU_Picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Device_CPU_Picture.TabIndex = 13
        Me.Device_CPU_Picture.TabStop = False
        '
        'PROGBAR_Device
        '
        Me.PROGBAR_Device.Location = New System.Drawing.Point(3, 293)
        Me.PROGBAR_Device.Name = "PROGBAR_Device"
        Me.PROGBAR_Device.Size = New System.Drawing.Size(245, 21)
        Me.PROGBAR_Device.TabIndex = 12
        '
        'LB_DeviceStatus
        '
        Me.LB_DeviceStatus.BackColor = System.Drawing.Color.Transparent
        Me.LB_DeviceStatus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_DeviceStatus.Location = New System.Drawing.Point(3, 317)
        Me.LB_DeviceStatus.Name = "LB_DeviceStatus"
        Me.LB_DeviceStatus.Size = New System.Drawing.Size(245, 18)
        Me.LB_DeviceStatus.TabIndex = 11
        Me.LB_DeviceStatus.Text = "Label2"
        Me.LB_DeviceStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStripDevice
        '
        Me.ToolStripDevice.AutoSize = False
        Me.ToolStripDevice.Dock = System.Windows.Forms.DockStyle.Right
        Me.ToolStripDevice.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Connect, Me.ToolStripSeparator3, Me.TSB_Backup, Me.ToolStripSeparator2, Me.TSB_Go, Me.ToolStripSeparator8})
        Me.ToolStripDevice.Location = New System.Drawing.Point(248, 0)
        Me.ToolStripDevice.Name = "ToolStripDevice"
        Me.ToolStripDevice.Size = New System.Drawing.Size(62, 389)
        Me.ToolStripDevice.TabIndex = 7
        Me.ToolStripDevice.Text = "ToolStrip2"
        Me.ToolStripDevice.Visible = False
        '
        'TSB_Connect
        '
        Me.TSB_Connect.BackColor = System.Drawing.Color.Yellow
        Me.TSB_Connect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Connect.Image = My.Resources.Resources.cpu_stop
        Me.TSB_Connect.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_Connect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Connect.Name = "TSB_Connect"
        Me.TSB_Connect.Size = New System.Drawing.Size(60, 52)
        Me.TSB_Connect.Text = "Disconnect"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(60, 6)
        '
        'TSB_Backup
        '
        Me.TSB_Backup.BackColor = System.Drawing.Color.Transparent
        Me.TSB_Backup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Backup.Image = My.Resources.Resources.Backup_New
        Me.TSB_Backup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_Backup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Backup.Name = "TSB_Backup"
        Me.TSB_Backup.Size = New System.Drawing.Size(60, 52)
        Me.TSB_Backup.Text = "Backup"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(60, 6)
        '
        'TSB_Go
        '
        Me.TSB_Go.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Go.Image = My.Resources.Resources.Bandiera_a_scacchi
        Me.TSB_Go.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_Go.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Go.Name = "TSB_Go"
        Me.TSB_Go.Size = New System.Drawing.Size(60, 52)
        Me.TSB_Go.Text = "GO !"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(60, 6)
        '
        'StatusStrip_Device
        '
        Me.StatusStrip_Device.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSB_PortaCom, Me.TSSB_SpeedCom, Me.TSSB_Led_TX, Me.TSSB_Led_RX, Me.TSSB_Led_ERR, Me.TSSB_Bar})
        Me.StatusStrip_Device.Location = New System.Drawing.Point(0, 389)
        Me.StatusStrip_Device.Name = "StatusStrip_Device"
        Me.StatusStrip_Device.Size = New System.Drawing.Size(310, 22)
        Me.StatusStrip_Device.TabIndex = 6
        Me.StatusStrip_Device.Text = "StatusStrip3"
        '
        'TSSB_PortaCom
        '
        Me.TSSB_PortaCom.AutoSize = False
        Me.TSSB_PortaCom.BackColor = System.Drawing.Color.Gold
        Me.TSSB_PortaCom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSSB_PortaCom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TSSB_PortaCom.Image = CType(resources.GetObject("TSSB_PortaCom.Image"), System.Drawing.Image)
        Me.TSSB_PortaCom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSSB_PortaCom.Name = "TSSB_PortaCom"
        Me.TSSB_PortaCom.Size = New System.Drawing.Size(70, 20)
        Me.TSSB_PortaCom.Text = "Com"
        '
        'TSSB_SpeedCom
        '
        Me.TSSB_SpeedCom.AutoSize = False
        Me.TSSB_SpeedCom.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TSSB_SpeedCom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSSB_SpeedCom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TSSB_SpeedCom.Image = CType(resources.GetObject("TSSB_SpeedCom.Image"), System.Drawing.Image)
        Me.TSSB_SpeedCom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSSB_SpeedCom.Name = "TSSB_SpeedCom"
        Me.TSSB_SpeedCom.Size = New System.Drawing.Size(74, 20)
        Me.TSSB_SpeedCom.Text = "Speed"
        '
        'TSSB_Led_TX
        '
        Me.TSSB_Led_TX.AutoSize = False
        Me.TSSB_Led_TX.BackColor = System.Drawing.Color.Olive
        Me.TSSB_Led_TX.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.TSSB_Led_TX.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.TSSB_Led_TX.Name = "TSSB_Led_TX"
        Me.TSSB_Led_TX.Size = New System.Drawing.Size(17, 17)
        Me.TSSB_Led_TX.Text = "T"
        '
        'TSSB_Led_RX
        '
        Me.TSSB_Led_RX.AutoSize = False
        Me.TSSB_Led_RX.BackColor = System.Drawing.Color.DarkGreen
        Me.TSSB_Led_RX.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.TSSB_Led_RX.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.TSSB_Led_RX.Name = "TSSB_Led_RX"
        Me.TSSB_Led_RX.Size = New System.Drawing.Size(17, 17)
        Me.TSSB_Led_RX.Text = "R"
        '
        'TSSB_Led_ERR
        '
        Me.TSSB_Led_ERR.AutoSize = False
        Me.TSSB_Led_ERR.BackColor = System.Drawing.Color.DarkRed
        Me.TSSB_Led_ERR.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.TSSB_Led_ERR.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.TSSB_Led_ERR.Name = "TSSB_Led_ERR"
        Me.TSSB_Led_ERR.Size = New System.Drawing.Size(17, 17)
        Me.TSSB_Led_ERR.Text = "E"
        '
        'TSSB_Bar
        '
        Me.TSSB_Bar.BackColor = System.Drawing.SystemColors.Control
        Me.TSSB_Bar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSSB_Bar.Image = My.Resources.Resources.activityanimation_200
        Me.TSSB_Bar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSSB_Bar.Name = "TSSB_Bar"
        Me.TSSB_Bar.Size = New System.Drawing.Size(78, 17)
        '
        'ContextMenuStrip_CPU
        '
        Me.ContextMenuStrip_CPU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_CPU_Disconnect, Me.ToolStripSeparator10, Me.TSMI_CPU_Backup, Me.ToolStripSeparator9, Me.TSMI_CPU_VerifyAll, Me.TSMI_CPU_Update, Me.ToolStripSeparator11, Me.TSMI_CPU_Go})
        Me.ContextMenuStrip_CPU.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip_CPU.Size = New System.Drawing.Size(202, 132)
        '
        'TSMI_CPU_Disconnect
        '
        Me.TSMI_CPU_Disconnect.Enabled = False
        Me.TSMI_CPU_Disconnect.Image = My.Resources.Resources.cpu_stop
        Me.TSMI_CPU_Disconnect.Name = "TSMI_CPU_Disconnect"
        Me.TSMI_CPU_Disconnect.Size = New System.Drawing.Size(201, 22)
        Me.TSMI_CPU_Disconnect.Text = "Disconnect"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(198, 6)
        '
        'TSMI_CPU_Backup
        '
        Me.TSMI_CPU_Backup.Enabled = False
        Me.TSMI_CPU_Backup.Image = My.Resources.Resources.Backup
        Me.TSMI_CPU_Backup.Name = "TSMI_CPU_Backup"
        Me.TSMI_CPU_Backup.Size = New System.Drawing.Size(201, 22)
        Me.TSMI_CPU_Backup.Text = "Backup"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(198, 6)
        '
        'TSMI_CPU_VerifyAll
        '
        Me.TSMI_CPU_VerifyAll.Enabled = False
        Me.TSMI_CPU_VerifyAll.Image = My.Resources.Resources.check2
        Me.TSMI_CPU_VerifyAll.Name = "TSMI_CPU_VerifyAll"
        Me.TSMI_CPU_VerifyAll.Size = New System.Drawing.Size(201, 22)
        Me.TSMI_CPU_VerifyAll.Text = "Verify All"
        '
        'TSMI_CPU_Update
        '
        Me.TSMI_CPU_Update.Enabled = False
        Me.TSMI_CPU_Update.Image = My.Resources.Resources.flash
        Me.TSMI_CPU_Update.Name = "TSMI_CPU_Update"
        Me.TSMI_CPU_Update.Size = New System.Drawing.Size(201, 22)
        Me.TSMI_CPU_Update.Text = "Update"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(198, 6)
        '
        'TSMI_CPU_Go
        '
        Me.TSMI_CPU_Go.Enabled = False
        Me.TSMI_CPU_Go.Image = My.Resources.Resources.Bandiera_a_scacchi
        Me.TSMI_CPU_Go.Name = "TSMI_CPU_Go"
        Me.TSMI_CPU_Go.Size = New System.Drawing.Size(201, 22)
        Me.TSMI_CPU_Go.Text = "GO ! (Exit Update Mode)"
        '
        'SaveFileDialog1
        '
        '
        'Form_Boot_18F
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 432)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Text_NomeFile)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "Form_Boot_18F"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BOOT_18F"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.File_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripFile.ResumeLayout(False)
        Me.ToolStripFile.PerformLayout()
        CType(Me.Device_ADD_Picture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Device_MEM_Picture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Device_CPU_Picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripDevice.ResumeLayout(False)
        Me.ToolStripDevice.PerformLayout()
        Me.StatusStrip_Device.ResumeLayout(False)
        Me.StatusStrip_Device.PerformLayout()
        Me.ContextMenuStrip_CPU.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
