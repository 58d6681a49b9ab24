Partial Class MemoryControl_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MemoryControl_Form))
        Me.TabControl1_MemoryControl = New System.Windows.Forms.TabControl
        Me.TabPage_DeviceInfo = New System.Windows.Forms.TabPage
        Me.RichTextBox_DeviceInfo = New System.Windows.Forms.RichTextBox
        Me.TabPage_Flash = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel_FLASH = New System.Windows.Forms.TableLayoutPanel
        Me.Button_FLASH_EraseWindowIO = New System.Windows.Forms.Button
        Me.RichTextBox_FLASH_InputOutput = New System.Windows.Forms.RichTextBox
        Me.ToolStrip_FLASH = New System.Windows.Forms.ToolStrip
        Me.ApriToolStripButton_FLASH = New System.Windows.Forms.ToolStripButton
        Me.SalvaToolStripButton_FLASH = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.Button_FLASH_FromInput = New System.Windows.Forms.Button
        Me.RichTextBox_FLASH_Device = New System.Windows.Forms.RichTextBox
        Me.Button_FLASH_ToOut = New System.Windows.Forms.Button
        Me.Panel_FLASH_DeviceCommands = New System.Windows.Forms.Panel
        Me.TextBox_FLASH_FillValue = New System.Windows.Forms.TextBox
        Me.Button_FLASH_RangeFill = New System.Windows.Forms.Button
        Me.Button_FLASH_Exit = New System.Windows.Forms.Button
        Me.Button_FLASH_RangeErase = New System.Windows.Forms.Button
        Me.Button_FLASH_RangeWrite = New System.Windows.Forms.Button
        Me.Button_FLASH_RangeVerify = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button_FLASH_RangeRead = New System.Windows.Forms.Button
        Me.Panel_FLASH_AddressRange = New System.Windows.Forms.Panel
        Me.Button_FLASH_CFFullRange = New System.Windows.Forms.Button
        Me.Button_FLASH_UMFullRange = New System.Windows.Forms.Button
        Me.Button_FLASH_PMFullRange = New System.Windows.Forms.Button
        Me.RadioButton_FLASH_AddressRange_Manual = New System.Windows.Forms.RadioButton
        Me.RadioButton_FLASH_AddessRange_Auto = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox_FLASH_EndAddress = New System.Windows.Forms.TextBox
        Me.TextBox_FLASH_StartAddress = New System.Windows.Forms.TextBox
        Me.Panel_FLASH_WindowOptions = New System.Windows.Forms.Panel
        Me.Button_FLASH_EraseWindow = New System.Windows.Forms.Button
        Me.RadioButton_FLASH_WindowRelAddress = New System.Windows.Forms.RadioButton
        Me.RadioButton_FLASH_WindowAbsAddress = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage_EEprom = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel_EEPROM = New System.Windows.Forms.TableLayoutPanel
        Me.RichTextBox_EEPROM_InputOutput = New System.Windows.Forms.RichTextBox
        Me.ToolStrip_EEPROM = New System.Windows.Forms.ToolStrip
        Me.ApriToolStripButton_EEPROM = New System.Windows.Forms.ToolStripButton
        Me.SalvaToolStripButton_EEPROM = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.Button_EEPROM_FromInput = New System.Windows.Forms.Button
        Me.Button_EEPROM_ToOut = New System.Windows.Forms.Button
        Me.RichTextBox_EEPROM_Device = New System.Windows.Forms.RichTextBox
        Me.Button_EEPROM_EraseWindowIO = New System.Windows.Forms.Button
        Me.Panel_EEPROM_WindowOptions = New System.Windows.Forms.Panel
        Me.Button_EEPROM_EraseWindow = New System.Windows.Forms.Button
        Me.RadioButton_EEPROM_WindowRelAddress = New System.Windows.Forms.RadioButton
        Me.RadioButton_EEPROM_WindowAbsAddress = New System.Windows.Forms.RadioButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel_EEPROM_DeviceCommands = New System.Windows.Forms.Panel
        Me.TextBox_EEPROM_FillValue = New System.Windows.Forms.TextBox
        Me.Button_EEPROM_RangeFill = New System.Windows.Forms.Button
        Me.Button_EEPROM_Exit = New System.Windows.Forms.Button
        Me.Button_EEPROM_RangeErase = New System.Windows.Forms.Button
        Me.Button_EEPROM_RangeWrite = New System.Windows.Forms.Button
        Me.Button_EEPROM_RangeVerify = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button_EEPROM_RangeRead = New System.Windows.Forms.Button
        Me.Panel_EEPROM_AddressRange = New System.Windows.Forms.Panel
        Me.Button_EEPROM_DMFullRange = New System.Windows.Forms.Button
        Me.RadioButton_EEPROM_AddressRange_Manual = New System.Windows.Forms.RadioButton
        Me.RadioButton_EEPROM_AddessRange_Auto = New System.Windows.Forms.RadioButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox_EEPROM_EndAddress = New System.Windows.Forms.TextBox
        Me.TextBox_EEPROM_StartAddress = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage_I2C_Fram = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel_I2CFRAM = New System.Windows.Forms.TableLayoutPanel
        Me.RichTextBox_I2CFRAM_InputOutput = New System.Windows.Forms.RichTextBox
        Me.ToolStrip_I2CFRAM = New System.Windows.Forms.ToolStrip
        Me.ApriToolStripButton_I2CFRAM = New System.Windows.Forms.ToolStripButton
        Me.SalvaToolStripButton_I2CFRAM = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.Button_I2CFRAM_FromInput = New System.Windows.Forms.Button
        Me.Button_I2CFRAM_ToOut = New System.Windows.Forms.Button
        Me.RichTextBox_I2CFRAM_Device = New System.Windows.Forms.RichTextBox
        Me.Button_I2CFRAM_EraseWindowIO = New System.Windows.Forms.Button
        Me.Panel_I2CFRAM_DeviceCommands = New System.Windows.Forms.Panel
        Me.TextBox_I2CFRAM_FillValue = New System.Windows.Forms.TextBox
        Me.Button_I2CFRAM_RangeFill = New System.Windows.Forms.Button
        Me.Button_I2CFRAM_Exit = New System.Windows.Forms.Button
        Me.Button_I2CFRAM_RangeErase = New System.Windows.Forms.Button
        Me.Button_I2CFRAM_RangeWrite = New System.Windows.Forms.Button
        Me.Button_I2CFRAM_RangeVerify = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.Button_I2CFRAM_RangeRead = New System.Windows.Forms.Button
        Me.Panel_I2CFRAM_AddressRange = New System.Windows.Forms.Panel
        Me.Button_I2CFRAM_FullRange = New System.Windows.Forms.Button
        Me.RadioButton_I2CFRAM_AddressRange_Manual = New System.Windows.Forms.RadioButton
        Me.RadioButton_I2CFRAM_AddessRange_Auto = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox_I2CFRAM_EndAddress = New System.Windows.Forms.TextBox
        Me.TextBox_I2CFRAM_StartAddress = New System.Windows.Forms.TextBox
        Me.Panel_I2CFRAM_WindowOptions = New System.Windows.Forms.Panel
        Me.Button_I2CFRAM_EraseWindow = New System.Windows.Forms.Button
        Me.RadioButton_I2CFRAM_WindowRelAddress = New System.Windows.Forms.RadioButton
        Me.RadioButton_I2CFRAM_WindowAbsAddress = New System.Windows.Forms.RadioButton
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabPage_I2C_EEprom = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel_I2CEE = New System.Windows.Forms.TableLayoutPanel
        Me.RichTextBox_I2CEE_InputOutput = New System.Windows.Forms.RichTextBox
        Me.ToolStrip_I2CEE = New System.Windows.Forms.ToolStrip
        Me.ApriToolStripButton_I2CEE = New System.Windows.Forms.ToolStripButton
        Me.SalvaToolStripButton_I2CEE = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.Button_I2CEE_FromInput = New System.Windows.Forms.Button
        Me.Button_I2CEE_ToOut = New System.Windows.Forms.Button
        Me.Button_I2CEE_EraseWindowIO = New System.Windows.Forms.Button
        Me.RichTextBox_I2CEE_Device = New System.Windows.Forms.RichTextBox
        Me.Panel_I2CEE_DeviceCommands = New System.Windows.Forms.Panel
        Me.TextBox_I2CEE_FillValue = New System.Windows.Forms.TextBox
        Me.Button_I2CEE_RangeFill = New System.Windows.Forms.Button
        Me.Button_I2CEE_Exit = New System.Windows.Forms.Button
        Me.Button_I2CEE_RangeErase = New System.Windows.Forms.Button
        Me.Button_I2CEE_RangeWrite = New System.Windows.Forms.Button
        Me.Button_I2CEE_RangeVerify = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Button_I2CEE_RangeRead = New System.Windows.Forms.Button
        Me.Panel_I2CEE_AddressRange = New System.Windows.Forms.Panel
        Me.Button_I2CEE_FullRange = New System.Windows.Forms.Button
        Me.RadioButton_I2CEE_AddressRange_Manual = New System.Windows.Forms.RadioButton
        Me.RadioButton_I2CEE_AddessRange_Auto = New System.Windows.Forms.RadioButton
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox_I2CEE_EndAddress = New System.Windows.Forms.TextBox
        Me.TextBox_I2CEE_StartAddress = New System.Windows.Forms.TextBox
        Me.Panel_I2CEE_WindowOptions = New System.Windows.Forms.Panel
        Me.Button_I2CEE_EraseWindow = New System.Windows.Forms.Button
        Me.RadioButton_I2CEE_WindowRelAddress = New System.Windows.Forms.RadioButton
        Me.RadioButton_I2CEE_WindowAbsAddress = New System.Windows.Forms.RadioButton
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabPage_I2C_Clock = New System.Windows.Forms.TabPage
        Me.Button_CLOCK_Now = New System.Windows.Forms.Button
        Me.Button_CLOCK_Cancel = New System.Windows.Forms.Button
        Me.Button_CLOCK_Ok = New System.Windows.Forms.Button
        Me.Button_CLOCK_Setup = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CheckBox_CLOCK_Mode12H = New System.Windows.Forms.CheckBox
        Me.CheckBox_CLOCK_VbattEnable = New System.Windows.Forms.CheckBox
        Me.CheckBox_CLOCK_OscRun = New System.Windows.Forms.CheckBox
        Me.CheckBox_CLOCK_OscEnable = New System.Windows.Forms.CheckBox
        Me.CheckBox_CLOCK_PowerFail = New System.Windows.Forms.CheckBox
        Me.Panel_CLOCK = New System.Windows.Forms.Panel
        Me.NumericUpDown_CLOCK_Second = New System.Windows.Forms.NumericUpDown
        Me.Label25 = New System.Windows.Forms.Label
        Me.NumericUpDown_CLOCK_Minute = New System.Windows.Forms.NumericUpDown
        Me.Label24 = New System.Windows.Forms.Label
        Me.NumericUpDown_CLOCK_Hour = New System.Windows.Forms.NumericUpDown
        Me.Label23 = New System.Windows.Forms.Label
        Me.NumericUpDown_CLOCK_DayOfWeek = New System.Windows.Forms.NumericUpDown
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.NumericUpDown_CLOCK_Day = New System.Windows.Forms.NumericUpDown
        Me.Label19 = New System.Windows.Forms.Label
        Me.NumericUpDown_CLOCK_Year = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_CLOCK_Month = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1_MemoryControl.SuspendLayout()
        Me.TabPage_DeviceInfo.SuspendLayout()
        Me.TabPage_Flash.SuspendLayout()
        Me.TableLayoutPanel_FLASH.SuspendLayout()
        Me.ToolStrip_FLASH.SuspendLayout()
        Me.Panel_FLASH_DeviceCommands.SuspendLayout()
        Me.Panel_FLASH_AddressRange.SuspendLayout()
        Me.Panel_FLASH_WindowOptions.SuspendLayout()
        Me.TabPage_EEprom.SuspendLayout()
        Me.TableLayoutPanel_EEPROM.SuspendLayout()
        Me.ToolStrip_EEPROM.SuspendLayout()
        Me.Panel_EEPROM_WindowOptions.SuspendLayout()
        Me.Panel_EEPROM_DeviceCommands.SuspendLayout()
        Me.Panel_EEPROM_AddressRange.SuspendLayout()
        Me.TabPage_I2C_Fram.SuspendLayout()
        Me.TableLayoutPanel_I2CFRAM.SuspendLayout()
        Me.ToolStrip_I2CFRAM.SuspendLayout()
        Me.Panel_I2CFRAM_DeviceCommands.SuspendLayout()
        Me.Panel_I2CFRAM_AddressRange.SuspendLayout()
        Me.Panel_I2CFRAM_WindowOptions.SuspendLayout()
        Me.TabPage_I2C_EEprom.SuspendLayout()
        Me.TableLayoutPanel_I2CEE.SuspendLayout()
        Me.ToolStrip_I2CEE.SuspendLayout()
        Me.Panel_I2CEE_DeviceCommands.SuspendLayout()
        Me.Panel_I2CEE_AddressRange.SuspendLayout()
        Me.Panel_I2CEE_WindowOptions.SuspendLayout()
        Me.TabPage_I2C_Clock.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel_CLOCK.SuspendLayout()
        CType(Me.NumericUpDown_CLOCK_Second, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_CLOCK_Minute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_CLOCK_Hour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_CLOCK_DayOfWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_CLOCK_Day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_CLOCK_Year, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_CLOCK_Month, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1_MemoryControl
        '
        Me.TabControl1_MemoryControl.Controls.Add(Me.TabPage_DeviceInfo)
        Me.TabControl1_MemoryControl.Controls.Add(Me.TabPage_Flash)
        Me.TabControl1_MemoryControl.Controls.Add(Me.TabPage_EEprom)
        Me.TabControl1_MemoryControl.Controls.Add(Me.TabPage_I2C_Fram)
        Me.TabControl1_MemoryControl.Controls.Add(Me.TabPage_I2C_EEprom)
        Me.TabControl1_MemoryControl.Controls.Add(Me.TabPage_I2C_Clock)
        Me.TabControl1_MemoryControl.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1_MemoryControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1_MemoryControl.Name = "TabControl1_MemoryControl"
        Me.TabControl1_MemoryControl.SelectedIndex = 0
        Me.TabControl1_MemoryControl.Size = New System.Drawing.Size(1199, 729)
        Me.TabControl1_MemoryControl.TabIndex = 0
        '
        'TabPage_DeviceInfo
        '
        Me.TabPage_DeviceInfo.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage_DeviceInfo.Controls.Add(Me.RichTextBox_DeviceInfo)
        Me.TabPage_DeviceInfo.Location = New System.Drawing.Point(4, 23)
        Me.TabPage_DeviceInfo.Name = "TabPage_DeviceInfo"
        Me.TabPage_DeviceInfo.Size = New System.Drawing.Size(1191, 702)
        Me.TabPage_DeviceInfo.TabIndex = 5
        Me.TabPage_DeviceInfo.Text = "Device_Info"
        '
        'RichTextBox_DeviceInfo
        '
        Me.RichTextBox_DeviceInfo.Location = New System.Drawing.Point(3, 3)
        Me.RichTextBox_DeviceInfo.Name = "RichTextBox_DeviceInfo"
        Me.RichTextBox_DeviceInfo.Size = New System.Drawing.Size(356, 676)
        Me.RichTextBox_DeviceInfo.TabIndex = 0
        Me.RichTextBox_DeviceInfo.Text = ""
        '
        'TabPage_Flash
        '
        Me.TabPage_Flash.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage_Flash.Controls.Add(Me.TableLayoutPanel_FLASH)
        Me.TabPage_Flash.Controls.Add(Me.Panel_FLASH_DeviceCommands)
        Me.TabPage_Flash.Controls.Add(Me.Panel_FLASH_AddressRange)
        Me.TabPage_Flash.Controls.Add(Me.Panel_FLASH_WindowOptions)
        Me.TabPage_Flash.Controls.Add(Me.Label1)
        Me.TabPage_Flash.Location = New System.Drawing.Point(4, 23)
        Me.TabPage_Flash.Name = "TabPage_Flash"
        Me.TabPage_Flash.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Flash.Size = New System.Drawing.Size(1191, 702)
        Me.TabPage_Flash.TabIndex = 0
        Me.TabPage_Flash.Text = "ROM_Flash"
        '
        'TableLayoutPanel_FLASH
        '
        Me.TableLayoutPanel_FLASH.ColumnCount = 3
        Me.TableLayoutPanel_FLASH.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel_FLASH.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_FLASH.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 416.0!))
        Me.TableLayoutPanel_FLASH.Controls.Add(Me.Button_FLASH_EraseWindowIO, 1, 6)
        Me.TableLayoutPanel_FLASH.Controls.Add(Me.RichTextBox_FLASH_InputOutput, 2, 1)
        Me.TableLayoutPanel_FLASH.Controls.Add(Me.ToolStrip_FLASH, 2, 0)
        Me.TableLayoutPanel_FLASH.Controls.Add(Me.Button_FLASH_FromInput, 1, 4)
        Me.TableLayoutPanel_FLASH.Controls.Add(Me.RichTextBox_FLASH_Device, 0, 1)
        Me.TableLayoutPanel_FLASH.Controls.Add(Me.Button_FLASH_ToOut, 1, 3)
        Me.TableLayoutPanel_FLASH.Location = New System.Drawing.Point(260, 3)
        Me.TableLayoutPanel_FLASH.Name = "TableLayoutPanel_FLASH"
        Me.TableLayoutPanel_FLASH.RowCount = 8
        Me.TableLayoutPanel_FLASH.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel_FLASH.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_FLASH.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_FLASH.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_FLASH.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_FLASH.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_FLASH.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_FLASH.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_FLASH.Size = New System.Drawing.Size(925, 699)
        Me.TableLayoutPanel_FLASH.TabIndex = 9
        '
        'Button_FLASH_EraseWindowIO
        '
        Me.Button_FLASH_EraseWindowIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_FLASH_EraseWindowIO.Location = New System.Drawing.Point(419, 597)
        Me.Button_FLASH_EraseWindowIO.Name = "Button_FLASH_EraseWindowIO"
        Me.Button_FLASH_EraseWindowIO.Size = New System.Drawing.Size(87, 43)
        Me.Button_FLASH_EraseWindowIO.TabIndex = 12
        Me.Button_FLASH_EraseWindowIO.Text = "ERASE --->"
        Me.Button_FLASH_EraseWindowIO.UseVisualStyleBackColor = True
        '
        'RichTextBox_FLASH_InputOutput
        '
        Me.RichTextBox_FLASH_InputOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox_FLASH_InputOutput.Location = New System.Drawing.Point(512, 28)
        Me.RichTextBox_FLASH_InputOutput.Name = "RichTextBox_FLASH_InputOutput"
        Me.RichTextBox_FLASH_InputOutput.ReadOnly = True
        Me.TableLayoutPanel_FLASH.SetRowSpan(Me.RichTextBox_FLASH_InputOutput, 6)
        Me.RichTextBox_FLASH_InputOutput.Size = New System.Drawing.Size(410, 642)
        Me.RichTextBox_FLASH_InputOutput.TabIndex = 8
        Me.RichTextBox_FLASH_InputOutput.Text = ""
        '
        'ToolStrip_FLASH
        '
        Me.ToolStrip_FLASH.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApriToolStripButton_FLASH, Me.SalvaToolStripButton_FLASH, Me.toolStripSeparator6, Me.ToolStripButton})
        Me.ToolStrip_FLASH.Location = New System.Drawing.Point(509, 0)
        Me.ToolStrip_FLASH.Name = "ToolStrip_FLASH"
        Me.ToolStrip_FLASH.Size = New System.Drawing.Size(416, 25)
        Me.ToolStrip_FLASH.TabIndex = 9
        Me.ToolStrip_FLASH.Text = "ToolStrip1"
        '
        'ApriToolStripButton_FLASH
        '
        Me.ApriToolStripButton_FLASH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ApriToolStripButton_FLASH.Image = CType(resources.GetObject("ApriToolStripButton_FLASH.Image"), System.Drawing.Image)
        Me.ApriToolStripButton_FLASH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ApriToolStripButton_FLASH.Name = "ApriToolStripButton_FLASH"
        Me.ApriToolStripButton_FLASH.Size = New System.Drawing.Size(23, 22)
        Me.ApriToolStripButton_FLASH.Text = "&Apri"
        '
        'SalvaToolStripButton_FLASH
        '
        Me.SalvaToolStripButton_FLASH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SalvaToolStripButton_FLASH.Image = CType(resources.GetObject("SalvaToolStripButton_FLASH.Image"), System.Drawing.Image)
        Me.SalvaToolStripButton_FLASH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SalvaToolStripButton_FLASH.Name = "SalvaToolStripButton_FLASH"
        Me.SalvaToolStripButton_FLASH.Size = New System.Drawing.Size(23, 22)
        Me.SalvaToolStripButton_FLASH.Text = "&Salva"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton
        '
        Me.ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton.Image = CType(resources.GetObject("ToolStripButton.Image"), System.Drawing.Image)
        Me.ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton.Name = "ToolStripButton"
        Me.ToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton.Text = "&?"
        Me.ToolStripButton.Visible = False
        '
        'Button_FLASH_FromInput
        '
        Me.Button_FLASH_FromInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_FLASH_FromInput.Location = New System.Drawing.Point(419, 381)
        Me.Button_FLASH_FromInput.Name = "Button_FLASH_FromInput"
        Me.Button_FLASH_FromInput.Size = New System.Drawing.Size(87, 43)
        Me.Button_FLASH_FromInput.TabIndex = 11
        Me.Button_FLASH_FromInput.Text = "<--- From"
        Me.Button_FLASH_FromInput.UseVisualStyleBackColor = True
        '
        'RichTextBox_FLASH_Device
        '
        Me.RichTextBox_FLASH_Device.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox_FLASH_Device.Location = New System.Drawing.Point(3, 28)
        Me.RichTextBox_FLASH_Device.Name = "RichTextBox_FLASH_Device"
        Me.RichTextBox_FLASH_Device.ReadOnly = True
        Me.TableLayoutPanel_FLASH.SetRowSpan(Me.RichTextBox_FLASH_Device, 6)
        Me.RichTextBox_FLASH_Device.Size = New System.Drawing.Size(410, 642)
        Me.RichTextBox_FLASH_Device.TabIndex = 1
        Me.RichTextBox_FLASH_Device.Text = ""
        '
        'Button_FLASH_ToOut
        '
        Me.Button_FLASH_ToOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_FLASH_ToOut.Location = New System.Drawing.Point(419, 273)
        Me.Button_FLASH_ToOut.Name = "Button_FLASH_ToOut"
        Me.Button_FLASH_ToOut.Size = New System.Drawing.Size(87, 43)
        Me.Button_FLASH_ToOut.TabIndex = 10
        Me.Button_FLASH_ToOut.Text = "To --->"
        Me.Button_FLASH_ToOut.UseVisualStyleBackColor = True
        '
        'Panel_FLASH_DeviceCommands
        '
        Me.Panel_FLASH_DeviceCommands.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_FLASH_DeviceCommands.Controls.Add(Me.TextBox_FLASH_FillValue)
        Me.Panel_FLASH_DeviceCommands.Controls.Add(Me.Button_FLASH_RangeFill)
        Me.Panel_FLASH_DeviceCommands.Controls.Add(Me.Button_FLASH_Exit)
        Me.Panel_FLASH_DeviceCommands.Controls.Add(Me.Button_FLASH_RangeErase)
        Me.Panel_FLASH_DeviceCommands.Controls.Add(Me.Button_FLASH_RangeWrite)
        Me.Panel_FLASH_DeviceCommands.Controls.Add(Me.Button_FLASH_RangeVerify)
        Me.Panel_FLASH_DeviceCommands.Controls.Add(Me.Label8)
        Me.Panel_FLASH_DeviceCommands.Controls.Add(Me.Button_FLASH_RangeRead)
        Me.Panel_FLASH_DeviceCommands.Location = New System.Drawing.Point(6, 255)
        Me.Panel_FLASH_DeviceCommands.Name = "Panel_FLASH_DeviceCommands"
        Me.Panel_FLASH_DeviceCommands.Size = New System.Drawing.Size(250, 281)
        Me.Panel_FLASH_DeviceCommands.TabIndex = 7
        '
        'TextBox_FLASH_FillValue
        '
        Me.TextBox_FLASH_FillValue.Location = New System.Drawing.Point(200, 155)
        Me.TextBox_FLASH_FillValue.MaxLength = 2
        Me.TextBox_FLASH_FillValue.Name = "TextBox_FLASH_FillValue"
        Me.TextBox_FLASH_FillValue.Size = New System.Drawing.Size(34, 20)
        Me.TextBox_FLASH_FillValue.TabIndex = 9
        Me.TextBox_FLASH_FillValue.Text = "00"
        Me.TextBox_FLASH_FillValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button_FLASH_RangeFill
        '
        Me.Button_FLASH_RangeFill.Location = New System.Drawing.Point(65, 147)
        Me.Button_FLASH_RangeFill.Name = "Button_FLASH_RangeFill"
        Me.Button_FLASH_RangeFill.Size = New System.Drawing.Size(129, 36)
        Me.Button_FLASH_RangeFill.TabIndex = 8
        Me.Button_FLASH_RangeFill.Text = "RANGE FILL"
        Me.Button_FLASH_RangeFill.UseVisualStyleBackColor = True
        '
        'Button_FLASH_Exit
        '
        Me.Button_FLASH_Exit.Location = New System.Drawing.Point(65, 231)
        Me.Button_FLASH_Exit.Name = "Button_FLASH_Exit"
        Me.Button_FLASH_Exit.Size = New System.Drawing.Size(129, 36)
        Me.Button_FLASH_Exit.TabIndex = 7
        Me.Button_FLASH_Exit.Text = "EXIT"
        Me.Button_FLASH_Exit.UseVisualStyleBackColor = True
        '
        'Button_FLASH_RangeErase
        '
        Me.Button_FLASH_RangeErase.Location = New System.Drawing.Point(65, 189)
        Me.Button_FLASH_RangeErase.Name = "Button_FLASH_RangeErase"
        Me.Button_FLASH_RangeErase.Size = New System.Drawing.Size(129, 36)
        Me.Button_FLASH_RangeErase.TabIndex = 6
        Me.Button_FLASH_RangeErase.Text = "RANGE ERASE"
        Me.Button_FLASH_RangeErase.UseVisualStyleBackColor = True
        '
        'Button_FLASH_RangeWrite
        '
        Me.Button_FLASH_RangeWrite.Location = New System.Drawing.Point(65, 105)
        Me.Button_FLASH_RangeWrite.Name = "Button_FLASH_RangeWrite"
        Me.Button_FLASH_RangeWrite.Size = New System.Drawing.Size(129, 36)
        Me.Button_FLASH_RangeWrite.TabIndex = 5
        Me.Button_FLASH_RangeWrite.Text = "RANGE WRITE"
        Me.Button_FLASH_RangeWrite.UseVisualStyleBackColor = True
        '
        'Button_FLASH_RangeVerify
        '
        Me.Button_FLASH_RangeVerify.Location = New System.Drawing.Point(65, 63)
        Me.Button_FLASH_RangeVerify.Name = "Button_FLASH_RangeVerify"
        Me.Button_FLASH_RangeVerify.Size = New System.Drawing.Size(129, 36)
        Me.Button_FLASH_RangeVerify.TabIndex = 4
        Me.Button_FLASH_RangeVerify.Text = "RANGE VERIFY"
        Me.Button_FLASH_RangeVerify.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(250, 18)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Device Commands"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_FLASH_RangeRead
        '
        Me.Button_FLASH_RangeRead.Location = New System.Drawing.Point(65, 21)
        Me.Button_FLASH_RangeRead.Name = "Button_FLASH_RangeRead"
        Me.Button_FLASH_RangeRead.Size = New System.Drawing.Size(129, 36)
        Me.Button_FLASH_RangeRead.TabIndex = 3
        Me.Button_FLASH_RangeRead.Text = "RANGE READ"
        Me.Button_FLASH_RangeRead.UseVisualStyleBackColor = True
        '
        'Panel_FLASH_AddressRange
        '
        Me.Panel_FLASH_AddressRange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_FLASH_AddressRange.Controls.Add(Me.Button_FLASH_CFFullRange)
        Me.Panel_FLASH_AddressRange.Controls.Add(Me.Button_FLASH_UMFullRange)
        Me.Panel_FLASH_AddressRange.Controls.Add(Me.Button_FLASH_PMFullRange)
        Me.Panel_FLASH_AddressRange.Controls.Add(Me.RadioButton_FLASH_AddressRange_Manual)
        Me.Panel_FLASH_AddressRange.Controls.Add(Me.RadioButton_FLASH_AddessRange_Auto)
        Me.Panel_FLASH_AddressRange.Controls.Add(Me.Label7)
        Me.Panel_FLASH_AddressRange.Controls.Add(Me.TextBox_FLASH_EndAddress)
        Me.Panel_FLASH_AddressRange.Controls.Add(Me.TextBox_FLASH_StartAddress)
        Me.Panel_FLASH_AddressRange.Location = New System.Drawing.Point(6, 83)
        Me.Panel_FLASH_AddressRange.Name = "Panel_FLASH_AddressRange"
        Me.Panel_FLASH_AddressRange.Size = New System.Drawing.Size(250, 171)
        Me.Panel_FLASH_AddressRange.TabIndex = 6
        '
        'Button_FLASH_CFFullRange
        '
        Me.Button_FLASH_CFFullRange.Location = New System.Drawing.Point(127, 128)
        Me.Button_FLASH_CFFullRange.Name = "Button_FLASH_CFFullRange"
        Me.Button_FLASH_CFFullRange.Size = New System.Drawing.Size(121, 36)
        Me.Button_FLASH_CFFullRange.TabIndex = 13
        Me.Button_FLASH_CFFullRange.Text = "Set CF Full Range"
        Me.Button_FLASH_CFFullRange.UseVisualStyleBackColor = True
        Me.Button_FLASH_CFFullRange.Visible = False
        '
        'Button_FLASH_UMFullRange
        '
        Me.Button_FLASH_UMFullRange.Location = New System.Drawing.Point(127, 91)
        Me.Button_FLASH_UMFullRange.Name = "Button_FLASH_UMFullRange"
        Me.Button_FLASH_UMFullRange.Size = New System.Drawing.Size(121, 36)
        Me.Button_FLASH_UMFullRange.TabIndex = 12
        Me.Button_FLASH_UMFullRange.Text = "Set UM Full Range"
        Me.Button_FLASH_UMFullRange.UseVisualStyleBackColor = True
        Me.Button_FLASH_UMFullRange.Visible = False
        '
        'Button_FLASH_PMFullRange
        '
        Me.Button_FLASH_PMFullRange.Location = New System.Drawing.Point(-2, 109)
        Me.Button_FLASH_PMFullRange.Name = "Button_FLASH_PMFullRange"
        Me.Button_FLASH_PMFullRange.Size = New System.Drawing.Size(129, 36)
        Me.Button_FLASH_PMFullRange.TabIndex = 10
        Me.Button_FLASH_PMFullRange.Text = "Set PM Full Range"
        Me.Button_FLASH_PMFullRange.UseVisualStyleBackColor = True
        '
        'RadioButton_FLASH_AddressRange_Manual
        '
        Me.RadioButton_FLASH_AddressRange_Manual.AutoSize = True
        Me.RadioButton_FLASH_AddressRange_Manual.Location = New System.Drawing.Point(13, 46)
        Me.RadioButton_FLASH_AddressRange_Manual.Name = "RadioButton_FLASH_AddressRange_Manual"
        Me.RadioButton_FLASH_AddressRange_Manual.Size = New System.Drawing.Size(67, 18)
        Me.RadioButton_FLASH_AddressRange_Manual.TabIndex = 7
        Me.RadioButton_FLASH_AddressRange_Manual.Text = "Manual"
        Me.RadioButton_FLASH_AddressRange_Manual.UseVisualStyleBackColor = True
        '
        'RadioButton_FLASH_AddessRange_Auto
        '
        Me.RadioButton_FLASH_AddessRange_Auto.AutoSize = True
        Me.RadioButton_FLASH_AddessRange_Auto.Checked = True
        Me.RadioButton_FLASH_AddessRange_Auto.Location = New System.Drawing.Point(13, 25)
        Me.RadioButton_FLASH_AddessRange_Auto.Name = "RadioButton_FLASH_AddessRange_Auto"
        Me.RadioButton_FLASH_AddessRange_Auto.Size = New System.Drawing.Size(186, 18)
        Me.RadioButton_FLASH_AddessRange_Auto.TabIndex = 6
        Me.RadioButton_FLASH_AddessRange_Auto.TabStop = True
        Me.RadioButton_FLASH_AddessRange_Auto.Text = "Automatic (from window)"
        Me.RadioButton_FLASH_AddessRange_Auto.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(-2, -2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(250, 20)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Address Range"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox_FLASH_EndAddress
        '
        Me.TextBox_FLASH_EndAddress.Location = New System.Drawing.Point(127, 70)
        Me.TextBox_FLASH_EndAddress.Name = "TextBox_FLASH_EndAddress"
        Me.TextBox_FLASH_EndAddress.Size = New System.Drawing.Size(121, 20)
        Me.TextBox_FLASH_EndAddress.TabIndex = 5
        Me.TextBox_FLASH_EndAddress.Text = "01FFFF"
        Me.TextBox_FLASH_EndAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox_FLASH_StartAddress
        '
        Me.TextBox_FLASH_StartAddress.Location = New System.Drawing.Point(-2, 70)
        Me.TextBox_FLASH_StartAddress.Name = "TextBox_FLASH_StartAddress"
        Me.TextBox_FLASH_StartAddress.Size = New System.Drawing.Size(129, 20)
        Me.TextBox_FLASH_StartAddress.TabIndex = 4
        Me.TextBox_FLASH_StartAddress.Text = "000800"
        Me.TextBox_FLASH_StartAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel_FLASH_WindowOptions
        '
        Me.Panel_FLASH_WindowOptions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_FLASH_WindowOptions.Controls.Add(Me.Button_FLASH_EraseWindow)
        Me.Panel_FLASH_WindowOptions.Controls.Add(Me.RadioButton_FLASH_WindowRelAddress)
        Me.Panel_FLASH_WindowOptions.Controls.Add(Me.RadioButton_FLASH_WindowAbsAddress)
        Me.Panel_FLASH_WindowOptions.Controls.Add(Me.Label6)
        Me.Panel_FLASH_WindowOptions.Location = New System.Drawing.Point(6, 537)
        Me.Panel_FLASH_WindowOptions.Name = "Panel_FLASH_WindowOptions"
        Me.Panel_FLASH_WindowOptions.Size = New System.Drawing.Size(252, 139)
        Me.Panel_FLASH_WindowOptions.TabIndex = 5
        '
        'Button_FLASH_EraseWindow
        '
        Me.Button_FLASH_EraseWindow.Location = New System.Drawing.Point(63, 84)
        Me.Button_FLASH_EraseWindow.Name = "Button_FLASH_EraseWindow"
        Me.Button_FLASH_EraseWindow.Size = New System.Drawing.Size(129, 36)
        Me.Button_FLASH_EraseWindow.TabIndex = 8
        Me.Button_FLASH_EraseWindow.Text = "Erase Window"
        Me.Button_FLASH_EraseWindow.UseVisualStyleBackColor = True
        '
        'RadioButton_FLASH_WindowRelAddress
        '
        Me.RadioButton_FLASH_WindowRelAddress.AutoSize = True
        Me.RadioButton_FLASH_WindowRelAddress.Location = New System.Drawing.Point(18, 60)
        Me.RadioButton_FLASH_WindowRelAddress.Name = "RadioButton_FLASH_WindowRelAddress"
        Me.RadioButton_FLASH_WindowRelAddress.Size = New System.Drawing.Size(144, 18)
        Me.RadioButton_FLASH_WindowRelAddress.TabIndex = 2
        Me.RadioButton_FLASH_WindowRelAddress.Text = "Relocatable Block"
        Me.RadioButton_FLASH_WindowRelAddress.UseVisualStyleBackColor = True
        '
        'RadioButton_FLASH_WindowAbsAddress
        '
        Me.RadioButton_FLASH_WindowAbsAddress.AutoSize = True
        Me.RadioButton_FLASH_WindowAbsAddress.Checked = True
        Me.RadioButton_FLASH_WindowAbsAddress.Location = New System.Drawing.Point(18, 36)
        Me.RadioButton_FLASH_WindowAbsAddress.Name = "RadioButton_FLASH_WindowAbsAddress"
        Me.RadioButton_FLASH_WindowAbsAddress.Size = New System.Drawing.Size(151, 18)
        Me.RadioButton_FLASH_WindowAbsAddress.TabIndex = 1
        Me.RadioButton_FLASH_WindowAbsAddress.TabStop = True
        Me.RadioButton_FLASH_WindowAbsAddress.Text = "Absolute Addresses"
        Me.RadioButton_FLASH_WindowAbsAddress.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(-2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(250, 18)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Window Block Options"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.PaleGreen
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(250, 49)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "ROM FLASH"
        '
        'TabPage_EEprom
        '
        Me.TabPage_EEprom.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage_EEprom.Controls.Add(Me.TableLayoutPanel_EEPROM)
        Me.TabPage_EEprom.Controls.Add(Me.Panel_EEPROM_WindowOptions)
        Me.TabPage_EEprom.Controls.Add(Me.Panel_EEPROM_DeviceCommands)
        Me.TabPage_EEprom.Controls.Add(Me.Panel_EEPROM_AddressRange)
        Me.TabPage_EEprom.Controls.Add(Me.Label2)
        Me.TabPage_EEprom.Location = New System.Drawing.Point(4, 23)
        Me.TabPage_EEprom.Name = "TabPage_EEprom"
        Me.TabPage_EEprom.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_EEprom.Size = New System.Drawing.Size(1191, 702)
        Me.TabPage_EEprom.TabIndex = 1
        Me.TabPage_EEprom.Text = "EEprom"
        '
        'TableLayoutPanel_EEPROM
        '
        Me.TableLayoutPanel_EEPROM.ColumnCount = 3
        Me.TableLayoutPanel_EEPROM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel_EEPROM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_EEPROM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 416.0!))
        Me.TableLayoutPanel_EEPROM.Controls.Add(Me.RichTextBox_EEPROM_InputOutput, 2, 1)
        Me.TableLayoutPanel_EEPROM.Controls.Add(Me.ToolStrip_EEPROM, 2, 0)
        Me.TableLayoutPanel_EEPROM.Controls.Add(Me.Button_EEPROM_FromInput, 1, 4)
        Me.TableLayoutPanel_EEPROM.Controls.Add(Me.Button_EEPROM_ToOut, 1, 3)
        Me.TableLayoutPanel_EEPROM.Controls.Add(Me.RichTextBox_EEPROM_Device, 0, 1)
        Me.TableLayoutPanel_EEPROM.Controls.Add(Me.Button_EEPROM_EraseWindowIO, 1, 6)
        Me.TableLayoutPanel_EEPROM.Location = New System.Drawing.Point(260, 3)
        Me.TableLayoutPanel_EEPROM.Name = "TableLayoutPanel_EEPROM"
        Me.TableLayoutPanel_EEPROM.RowCount = 8
        Me.TableLayoutPanel_EEPROM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel_EEPROM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_EEPROM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_EEPROM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_EEPROM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_EEPROM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_EEPROM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_EEPROM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_EEPROM.Size = New System.Drawing.Size(925, 699)
        Me.TableLayoutPanel_EEPROM.TabIndex = 16
        '
        'RichTextBox_EEPROM_InputOutput
        '
        Me.RichTextBox_EEPROM_InputOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox_EEPROM_InputOutput.Location = New System.Drawing.Point(512, 28)
        Me.RichTextBox_EEPROM_InputOutput.Name = "RichTextBox_EEPROM_InputOutput"
        Me.RichTextBox_EEPROM_InputOutput.ReadOnly = True
        Me.TableLayoutPanel_EEPROM.SetRowSpan(Me.RichTextBox_EEPROM_InputOutput, 6)
        Me.RichTextBox_EEPROM_InputOutput.Size = New System.Drawing.Size(410, 642)
        Me.RichTextBox_EEPROM_InputOutput.TabIndex = 8
        Me.RichTextBox_EEPROM_InputOutput.Text = ""
        '
        'ToolStrip_EEPROM
        '
        Me.ToolStrip_EEPROM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApriToolStripButton_EEPROM, Me.SalvaToolStripButton_EEPROM, Me.ToolStripSeparator1, Me.ToolStripButton3})
        Me.ToolStrip_EEPROM.Location = New System.Drawing.Point(509, 0)
        Me.ToolStrip_EEPROM.Name = "ToolStrip_EEPROM"
        Me.ToolStrip_EEPROM.Size = New System.Drawing.Size(416, 25)
        Me.ToolStrip_EEPROM.TabIndex = 9
        Me.ToolStrip_EEPROM.Text = "ToolStrip1"
        '
        'ApriToolStripButton_EEPROM
        '
        Me.ApriToolStripButton_EEPROM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ApriToolStripButton_EEPROM.Image = CType(resources.GetObject("ApriToolStripButton_EEPROM.Image"), System.Drawing.Image)
        Me.ApriToolStripButton_EEPROM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ApriToolStripButton_EEPROM.Name = "ApriToolStripButton_EEPROM"
        Me.ApriToolStripButton_EEPROM.Size = New System.Drawing.Size(23, 22)
        Me.ApriToolStripButton_EEPROM.Text = "&Apri"
        '
        'SalvaToolStripButton_EEPROM
        '
        Me.SalvaToolStripButton_EEPROM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SalvaToolStripButton_EEPROM.Image = CType(resources.GetObject("SalvaToolStripButton_EEPROM.Image"), System.Drawing.Image)
        Me.SalvaToolStripButton_EEPROM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SalvaToolStripButton_EEPROM.Name = "SalvaToolStripButton_EEPROM"
        Me.SalvaToolStripButton_EEPROM.Size = New System.Drawing.Size(23, 22)
        Me.SalvaToolStripButton_EEPROM.Text = "&Salva"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "&?"
        Me.ToolStripButton3.Visible = False
        '
        'Button_EEPROM_FromInput
        '
        Me.Button_EEPROM_FromInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_EEPROM_FromInput.Location = New System.Drawing.Point(419, 381)
        Me.Button_EEPROM_FromInput.Name = "Button_EEPROM_FromInput"
        Me.Button_EEPROM_FromInput.Size = New System.Drawing.Size(87, 43)
        Me.Button_EEPROM_FromInput.TabIndex = 11
        Me.Button_EEPROM_FromInput.Text = "<--- From"
        Me.Button_EEPROM_FromInput.UseVisualStyleBackColor = True
        '
        'Button_EEPROM_ToOut
        '
        Me.Button_EEPROM_ToOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_EEPROM_ToOut.Location = New System.Drawing.Point(419, 273)
        Me.Button_EEPROM_ToOut.Name = "Button_EEPROM_ToOut"
        Me.Button_EEPROM_ToOut.Size = New System.Drawing.Size(87, 43)
        Me.Button_EEPROM_ToOut.TabIndex = 10
        Me.Button_EEPROM_ToOut.Text = "To --->"
        Me.Button_EEPROM_ToOut.UseVisualStyleBackColor = True
        '
        'RichTextBox_EEPROM_Device
        '
        Me.RichTextBox_EEPROM_Device.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox_EEPROM_Device.Location = New System.Drawing.Point(3, 28)
        Me.RichTextBox_EEPROM_Device.Name = "RichTextBox_EEPROM_Device"
        Me.RichTextBox_EEPROM_Device.ReadOnly = True
        Me.TableLayoutPanel_EEPROM.SetRowSpan(Me.RichTextBox_EEPROM_Device, 6)
        Me.RichTextBox_EEPROM_Device.Size = New System.Drawing.Size(410, 642)
        Me.RichTextBox_EEPROM_Device.TabIndex = 3
        Me.RichTextBox_EEPROM_Device.Text = ""
        '
        'Button_EEPROM_EraseWindowIO
        '
        Me.Button_EEPROM_EraseWindowIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_EEPROM_EraseWindowIO.Location = New System.Drawing.Point(419, 597)
        Me.Button_EEPROM_EraseWindowIO.Name = "Button_EEPROM_EraseWindowIO"
        Me.Button_EEPROM_EraseWindowIO.Size = New System.Drawing.Size(87, 43)
        Me.Button_EEPROM_EraseWindowIO.TabIndex = 12
        Me.Button_EEPROM_EraseWindowIO.Text = "ERASE --->"
        Me.Button_EEPROM_EraseWindowIO.UseVisualStyleBackColor = True
        '
        'Panel_EEPROM_WindowOptions
        '
        Me.Panel_EEPROM_WindowOptions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_EEPROM_WindowOptions.Controls.Add(Me.Button_EEPROM_EraseWindow)
        Me.Panel_EEPROM_WindowOptions.Controls.Add(Me.RadioButton_EEPROM_WindowRelAddress)
        Me.Panel_EEPROM_WindowOptions.Controls.Add(Me.RadioButton_EEPROM_WindowAbsAddress)
        Me.Panel_EEPROM_WindowOptions.Controls.Add(Me.Label11)
        Me.Panel_EEPROM_WindowOptions.Location = New System.Drawing.Point(6, 538)
        Me.Panel_EEPROM_WindowOptions.Name = "Panel_EEPROM_WindowOptions"
        Me.Panel_EEPROM_WindowOptions.Size = New System.Drawing.Size(252, 139)
        Me.Panel_EEPROM_WindowOptions.TabIndex = 15
        '
        'Button_EEPROM_EraseWindow
        '
        Me.Button_EEPROM_EraseWindow.Location = New System.Drawing.Point(63, 84)
        Me.Button_EEPROM_EraseWindow.Name = "Button_EEPROM_EraseWindow"
        Me.Button_EEPROM_EraseWindow.Size = New System.Drawing.Size(129, 36)
        Me.Button_EEPROM_EraseWindow.TabIndex = 8
        Me.Button_EEPROM_EraseWindow.Text = "Erase Window"
        Me.Button_EEPROM_EraseWindow.UseVisualStyleBackColor = True
        '
        'RadioButton_EEPROM_WindowRelAddress
        '
        Me.RadioButton_EEPROM_WindowRelAddress.AutoSize = True
        Me.RadioButton_EEPROM_WindowRelAddress.Location = New System.Drawing.Point(18, 60)
        Me.RadioButton_EEPROM_WindowRelAddress.Name = "RadioButton_EEPROM_WindowRelAddress"
        Me.RadioButton_EEPROM_WindowRelAddress.Size = New System.Drawing.Size(144, 18)
        Me.RadioButton_EEPROM_WindowRelAddress.TabIndex = 2
        Me.RadioButton_EEPROM_WindowRelAddress.Text = "Relocatable Block"
        Me.RadioButton_EEPROM_WindowRelAddress.UseVisualStyleBackColor = True
        '
        'RadioButton_EEPROM_WindowAbsAddress
        '
        Me.RadioButton_EEPROM_WindowAbsAddress.AutoSize = True
        Me.RadioButton_EEPROM_WindowAbsAddress.Checked = True
        Me.RadioButton_EEPROM_WindowAbsAddress.Location = New System.Drawing.Point(18, 36)
        Me.RadioButton_EEPROM_WindowAbsAddress.Name = "RadioButton_EEPROM_WindowAbsAddress"
        Me.RadioButton_EEPROM_WindowAbsAddress.Size = New System.Drawing.Size(151, 18)
        Me.RadioButton_EEPROM_WindowAbsAddress.TabIndex = 1
        Me.RadioButton_EEPROM_WindowAbsAddress.TabStop = True
        Me.RadioButton_EEPROM_WindowAbsAddress.Text = "Absolute Addresses"
        Me.RadioButton_EEPROM_WindowAbsAddress.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(-2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(250, 18)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Window Block Options"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_EEPROM_DeviceCommands
        '
        Me.Panel_EEPROM_DeviceCommands.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_EEPROM_DeviceCommands.Controls.Add(Me.TextBox_EEPROM_FillValue)
        Me.Panel_EEPROM_DeviceCommands.Controls.Add(Me.Button_EEPROM_RangeFill)
        Me.Panel_EEPROM_DeviceCommands.Controls.Add(Me.Button_EEPROM_Exit)
        Me.Panel_EEPROM_DeviceCommands.Controls.Add(Me.Button_EEPROM_RangeErase)
        Me.Panel_EEPROM_DeviceCommands.Controls.Add(Me.Button_EEPROM_RangeWrite)
        Me.Panel_EEPROM_DeviceCommands.Controls.Add(Me.Button_EEPROM_RangeVerify)
        Me.Panel_EEPROM_DeviceCommands.Controls.Add(Me.Label10)
        Me.Panel_EEPROM_DeviceCommands.Controls.Add(Me.Button_EEPROM_RangeRead)
        Me.Panel_EEPROM_DeviceCommands.Location = New System.Drawing.Point(6, 256)
        Me.Panel_EEPROM_DeviceCommands.Name = "Panel_EEPROM_DeviceCommands"
        Me.Panel_EEPROM_DeviceCommands.Size = New System.Drawing.Size(250, 281)
        Me.Panel_EEPROM_DeviceCommands.TabIndex = 14
        '
        'TextBox_EEPROM_FillValue
        '
        Me.TextBox_EEPROM_FillValue.Location = New System.Drawing.Point(200, 155)
        Me.TextBox_EEPROM_FillValue.MaxLength = 2
        Me.TextBox_EEPROM_FillValue.Name = "TextBox_EEPROM_FillValue"
        Me.TextBox_EEPROM_FillValue.Size = New System.Drawing.Size(34, 20)
        Me.TextBox_EEPROM_FillValue.TabIndex = 9
        Me.TextBox_EEPROM_FillValue.Text = "00"
        Me.TextBox_EEPROM_FillValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button_EEPROM_RangeFill
        '
        Me.Button_EEPROM_RangeFill.Location = New System.Drawing.Point(65, 147)
        Me.Button_EEPROM_RangeFill.Name = "Button_EEPROM_RangeFill"
        Me.Button_EEPROM_RangeFill.Size = New System.Drawing.Size(129, 36)
        Me.Button_EEPROM_RangeFill.TabIndex = 8
        Me.Button_EEPROM_RangeFill.Text = "RANGE FILL"
        Me.Button_EEPROM_RangeFill.UseVisualStyleBackColor = True
        '
        'Button_EEPROM_Exit
        '
        Me.Button_EEPROM_Exit.Location = New System.Drawing.Point(65, 231)
        Me.Button_EEPROM_Exit.Name = "Button_EEPROM_Exit"
        Me.Button_EEPROM_Exit.Size = New System.Drawing.Size(129, 36)
        Me.Button_EEPROM_Exit.TabIndex = 7
        Me.Button_EEPROM_Exit.Text = "EXIT"
        Me.Button_EEPROM_Exit.UseVisualStyleBackColor = True
        '
        'Button_EEPROM_RangeErase
        '
        Me.Button_EEPROM_RangeErase.Location = New System.Drawing.Point(65, 189)
        Me.Button_EEPROM_RangeErase.Name = "Button_EEPROM_RangeErase"
        Me.Button_EEPROM_RangeErase.Size = New System.Drawing.Size(129, 36)
        Me.Button_EEPROM_RangeErase.TabIndex = 6
        Me.Button_EEPROM_RangeErase.Text = "RANGE ERASE"
        Me.Button_EEPROM_RangeErase.UseVisualStyleBackColor = True
        '
        'Button_EEPROM_RangeWrite
        '
        Me.Button_EEPROM_RangeWrite.Location = New System.Drawing.Point(65, 105)
        Me.Button_EEPROM_RangeWrite.Name = "Button_EEPROM_RangeWrite"
        Me.Button_EEPROM_RangeWrite.Size = New System.Drawing.Size(129, 36)
        Me.Button_EEPROM_RangeWrite.TabIndex = 5
        Me.Button_EEPROM_RangeWrite.Text = "RANGE WRITE"
        Me.Button_EEPROM_RangeWrite.UseVisualStyleBackColor = True
        '
        'Button_EEPROM_RangeVerify
        '
        Me.Button_EEPROM_RangeVerify.Location = New System.Drawing.Point(65, 63)
        Me.Button_EEPROM_RangeVerify.Name = "Button_EEPROM_RangeVerify"
        Me.Button_EEPROM_RangeVerify.Size = New System.Drawing.Size(129, 36)
        Me.Button_EEPROM_RangeVerify.TabIndex = 4
        Me.Button_EEPROM_RangeVerify.Text = "RANGE VERIFY"
        Me.Button_EEPROM_RangeVerify.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(250, 18)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Device Commands"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_EEPROM_RangeRead
        '
        Me.Button_EEPROM_RangeRead.Location = New System.Drawing.Point(65, 21)
        Me.Button_EEPROM_RangeRead.Name = "Button_EEPROM_RangeRead"
        Me.Button_EEPROM_RangeRead.Size = New System.Drawing.Size(129, 36)
        Me.Button_EEPROM_RangeRead.TabIndex = 3
        Me.Button_EEPROM_RangeRead.Text = "RANGE READ"
        Me.Button_EEPROM_RangeRead.UseVisualStyleBackColor = True
        '
        'Panel_EEPROM_AddressRange
        '
        Me.Panel_EEPROM_AddressRange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_EEPROM_AddressRange.Controls.Add(Me.Button_EEPROM_DMFullRange)
        Me.Panel_EEPROM_AddressRange.Controls.Add(Me.RadioButton_EEPROM_AddressRange_Manual)
        Me.Panel_EEPROM_AddressRange.Controls.Add(Me.RadioButton_EEPROM_AddessRange_Auto)
        Me.Panel_EEPROM_AddressRange.Controls.Add(Me.Label9)
        Me.Panel_EEPROM_AddressRange.Controls.Add(Me.TextBox_EEPROM_EndAddress)
        Me.Panel_EEPROM_AddressRange.Controls.Add(Me.TextBox_EEPROM_StartAddress)
        Me.Panel_EEPROM_AddressRange.Location = New System.Drawing.Point(6, 83)
        Me.Panel_EEPROM_AddressRange.Name = "Panel_EEPROM_AddressRange"
        Me.Panel_EEPROM_AddressRange.Size = New System.Drawing.Size(250, 171)
        Me.Panel_EEPROM_AddressRange.TabIndex = 13
        '
        'Button_EEPROM_DMFullRange
        '
        Me.Button_EEPROM_DMFullRange.Location = New System.Drawing.Point(-2, 109)
        Me.Button_EEPROM_DMFullRange.Name = "Button_EEPROM_DMFullRange"
        Me.Button_EEPROM_DMFullRange.Size = New System.Drawing.Size(129, 36)
        Me.Button_EEPROM_DMFullRange.TabIndex = 12
        Me.Button_EEPROM_DMFullRange.Text = "Set DM Full Range"
        Me.Button_EEPROM_DMFullRange.UseVisualStyleBackColor = True
        '
        'RadioButton_EEPROM_AddressRange_Manual
        '
        Me.RadioButton_EEPROM_AddressRange_Manual.AutoSize = True
        Me.RadioButton_EEPROM_AddressRange_Manual.Location = New System.Drawing.Point(13, 46)
        Me.RadioButton_EEPROM_AddressRange_Manual.Name = "RadioButton_EEPROM_AddressRange_Manual"
        Me.RadioButton_EEPROM_AddressRange_Manual.Size = New System.Drawing.Size(67, 18)
        Me.RadioButton_EEPROM_AddressRange_Manual.TabIndex = 7
        Me.RadioButton_EEPROM_AddressRange_Manual.Text = "Manual"
        Me.RadioButton_EEPROM_AddressRange_Manual.UseVisualStyleBackColor = True
        '
        'RadioButton_EEPROM_AddessRange_Auto
        '
        Me.RadioButton_EEPROM_AddessRange_Auto.AutoSize = True
        Me.RadioButton_EEPROM_AddessRange_Auto.Checked = True
        Me.RadioButton_EEPROM_AddessRange_Auto.Location = New System.Drawing.Point(13, 25)
        Me.RadioButton_EEPROM_AddessRange_Auto.Name = "RadioButton_EEPROM_AddessRange_Auto"
        Me.RadioButton_EEPROM_AddessRange_Auto.Size = New System.Drawing.Size(186, 18)
        Me.RadioButton_EEPROM_AddessRange_Auto.TabIndex = 6
        Me.RadioButton_EEPROM_AddessRange_Auto.TabStop = True
        Me.RadioButton_EEPROM_AddessRange_Auto.Text = "Automatic (from window)"
        Me.RadioButton_EEPROM_AddessRange_Auto.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(-2, -2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(250, 20)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Address Range"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox_EEPROM_EndAddress
        '
        Me.TextBox_EEPROM_EndAddress.Location = New System.Drawing.Point(127, 70)
        Me.TextBox_EEPROM_EndAddress.Name = "TextBox_EEPROM_EndAddress"
        Me.TextBox_EEPROM_EndAddress.Size = New System.Drawing.Size(121, 20)
        Me.TextBox_EEPROM_EndAddress.TabIndex = 5
        Me.TextBox_EEPROM_EndAddress.Text = "0003FF"
        Me.TextBox_EEPROM_EndAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox_EEPROM_StartAddress
        '
        Me.TextBox_EEPROM_StartAddress.Location = New System.Drawing.Point(-2, 70)
        Me.TextBox_EEPROM_StartAddress.Name = "TextBox_EEPROM_StartAddress"
        Me.TextBox_EEPROM_StartAddress.Size = New System.Drawing.Size(129, 20)
        Me.TextBox_EEPROM_StartAddress.TabIndex = 4
        Me.TextBox_EEPROM_StartAddress.Text = "000000"
        Me.TextBox_EEPROM_StartAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Pink
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(250, 49)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "EEprom"
        '
        'TabPage_I2C_Fram
        '
        Me.TabPage_I2C_Fram.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage_I2C_Fram.Controls.Add(Me.TableLayoutPanel_I2CFRAM)
        Me.TabPage_I2C_Fram.Controls.Add(Me.Panel_I2CFRAM_DeviceCommands)
        Me.TabPage_I2C_Fram.Controls.Add(Me.Panel_I2CFRAM_AddressRange)
        Me.TabPage_I2C_Fram.Controls.Add(Me.Panel_I2CFRAM_WindowOptions)
        Me.TabPage_I2C_Fram.Controls.Add(Me.Label3)
        Me.TabPage_I2C_Fram.Location = New System.Drawing.Point(4, 23)
        Me.TabPage_I2C_Fram.Name = "TabPage_I2C_Fram"
        Me.TabPage_I2C_Fram.Size = New System.Drawing.Size(1191, 702)
        Me.TabPage_I2C_Fram.TabIndex = 2
        Me.TabPage_I2C_Fram.Text = "I2C_FRAM"
        '
        'TableLayoutPanel_I2CFRAM
        '
        Me.TableLayoutPanel_I2CFRAM.ColumnCount = 3
        Me.TableLayoutPanel_I2CFRAM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel_I2CFRAM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_I2CFRAM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 416.0!))
        Me.TableLayoutPanel_I2CFRAM.Controls.Add(Me.RichTextBox_I2CFRAM_InputOutput, 2, 1)
        Me.TableLayoutPanel_I2CFRAM.Controls.Add(Me.ToolStrip_I2CFRAM, 2, 0)
        Me.TableLayoutPanel_I2CFRAM.Controls.Add(Me.Button_I2CFRAM_FromInput, 1, 4)
        Me.TableLayoutPanel_I2CFRAM.Controls.Add(Me.Button_I2CFRAM_ToOut, 1, 3)
        Me.TableLayoutPanel_I2CFRAM.Controls.Add(Me.RichTextBox_I2CFRAM_Device, 0, 1)
        Me.TableLayoutPanel_I2CFRAM.Controls.Add(Me.Button_I2CFRAM_EraseWindowIO, 1, 6)
        Me.TableLayoutPanel_I2CFRAM.Location = New System.Drawing.Point(261, 3)
        Me.TableLayoutPanel_I2CFRAM.Name = "TableLayoutPanel_I2CFRAM"
        Me.TableLayoutPanel_I2CFRAM.RowCount = 8
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CFRAM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CFRAM.Size = New System.Drawing.Size(925, 699)
        Me.TableLayoutPanel_I2CFRAM.TabIndex = 18
        '
        'RichTextBox_I2CFRAM_InputOutput
        '
        Me.RichTextBox_I2CFRAM_InputOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox_I2CFRAM_InputOutput.Location = New System.Drawing.Point(512, 28)
        Me.RichTextBox_I2CFRAM_InputOutput.Name = "RichTextBox_I2CFRAM_InputOutput"
        Me.RichTextBox_I2CFRAM_InputOutput.ReadOnly = True
        Me.TableLayoutPanel_I2CFRAM.SetRowSpan(Me.RichTextBox_I2CFRAM_InputOutput, 6)
        Me.RichTextBox_I2CFRAM_InputOutput.Size = New System.Drawing.Size(410, 642)
        Me.RichTextBox_I2CFRAM_InputOutput.TabIndex = 8
        Me.RichTextBox_I2CFRAM_InputOutput.Text = ""
        '
        'ToolStrip_I2CFRAM
        '
        Me.ToolStrip_I2CFRAM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApriToolStripButton_I2CFRAM, Me.SalvaToolStripButton_I2CFRAM, Me.ToolStripSeparator3, Me.ToolStripButton5})
        Me.ToolStrip_I2CFRAM.Location = New System.Drawing.Point(509, 0)
        Me.ToolStrip_I2CFRAM.Name = "ToolStrip_I2CFRAM"
        Me.ToolStrip_I2CFRAM.Size = New System.Drawing.Size(416, 25)
        Me.ToolStrip_I2CFRAM.TabIndex = 9
        Me.ToolStrip_I2CFRAM.Text = "ToolStrip1"
        '
        'ApriToolStripButton_I2CFRAM
        '
        Me.ApriToolStripButton_I2CFRAM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ApriToolStripButton_I2CFRAM.Image = CType(resources.GetObject("ApriToolStripButton_I2CFRAM.Image"), System.Drawing.Image)
        Me.ApriToolStripButton_I2CFRAM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ApriToolStripButton_I2CFRAM.Name = "ApriToolStripButton_I2CFRAM"
        Me.ApriToolStripButton_I2CFRAM.Size = New System.Drawing.Size(23, 22)
        Me.ApriToolStripButton_I2CFRAM.Text = "&Apri"
        '
        'SalvaToolStripButton_I2CFRAM
        '
        Me.SalvaToolStripButton_I2CFRAM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SalvaToolStripButton_I2CFRAM.Image = CType(resources.GetObject("SalvaToolStripButton_I2CFRAM.Image"), System.Drawing.Image)
        Me.SalvaToolStripButton_I2CFRAM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SalvaToolStripButton_I2CFRAM.Name = "SalvaToolStripButton_I2CFRAM"
        Me.SalvaToolStripButton_I2CFRAM.Size = New System.Drawing.Size(23, 22)
        Me.SalvaToolStripButton_I2CFRAM.Text = "&Salva"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton5.Text = "&?"
        Me.ToolStripButton5.Visible = False
        '
        'Button_I2CFRAM_FromInput
        '
        Me.Button_I2CFRAM_FromInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_I2CFRAM_FromInput.Location = New System.Drawing.Point(419, 381)
        Me.Button_I2CFRAM_FromInput.Name = "Button_I2CFRAM_FromInput"
        Me.Button_I2CFRAM_FromInput.Size = New System.Drawing.Size(87, 43)
        Me.Button_I2CFRAM_FromInput.TabIndex = 11
        Me.Button_I2CFRAM_FromInput.Text = "<--- From"
        Me.Button_I2CFRAM_FromInput.UseVisualStyleBackColor = True
        '
        'Button_I2CFRAM_ToOut
        '
        Me.Button_I2CFRAM_ToOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_I2CFRAM_ToOut.Location = New System.Drawing.Point(419, 273)
        Me.Button_I2CFRAM_ToOut.Name = "Button_I2CFRAM_ToOut"
        Me.Button_I2CFRAM_ToOut.Size = New System.Drawing.Size(87, 43)
        Me.Button_I2CFRAM_ToOut.TabIndex = 10
        Me.Button_I2CFRAM_ToOut.Text = "To --->"
        Me.Button_I2CFRAM_ToOut.UseVisualStyleBackColor = True
        '
        'RichTextBox_I2CFRAM_Device
        '
        Me.RichTextBox_I2CFRAM_Device.Location = New System.Drawing.Point(3, 28)
        Me.RichTextBox_I2CFRAM_Device.Name = "RichTextBox_I2CFRAM_Device"
        Me.RichTextBox_I2CFRAM_Device.ReadOnly = True
        Me.TableLayoutPanel_I2CFRAM.SetRowSpan(Me.RichTextBox_I2CFRAM_Device, 6)
        Me.RichTextBox_I2CFRAM_Device.Size = New System.Drawing.Size(410, 642)
        Me.RichTextBox_I2CFRAM_Device.TabIndex = 12
        Me.RichTextBox_I2CFRAM_Device.Text = ""
        '
        'Button_I2CFRAM_EraseWindowIO
        '
        Me.Button_I2CFRAM_EraseWindowIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_I2CFRAM_EraseWindowIO.Location = New System.Drawing.Point(419, 597)
        Me.Button_I2CFRAM_EraseWindowIO.Name = "Button_I2CFRAM_EraseWindowIO"
        Me.Button_I2CFRAM_EraseWindowIO.Size = New System.Drawing.Size(87, 43)
        Me.Button_I2CFRAM_EraseWindowIO.TabIndex = 12
        Me.Button_I2CFRAM_EraseWindowIO.Text = "ERASE --->"
        Me.Button_I2CFRAM_EraseWindowIO.UseVisualStyleBackColor = True
        '
        'Panel_I2CFRAM_DeviceCommands
        '
        Me.Panel_I2CFRAM_DeviceCommands.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_I2CFRAM_DeviceCommands.Controls.Add(Me.TextBox_I2CFRAM_FillValue)
        Me.Panel_I2CFRAM_DeviceCommands.Controls.Add(Me.Button_I2CFRAM_RangeFill)
        Me.Panel_I2CFRAM_DeviceCommands.Controls.Add(Me.Button_I2CFRAM_Exit)
        Me.Panel_I2CFRAM_DeviceCommands.Controls.Add(Me.Button_I2CFRAM_RangeErase)
        Me.Panel_I2CFRAM_DeviceCommands.Controls.Add(Me.Button_I2CFRAM_RangeWrite)
        Me.Panel_I2CFRAM_DeviceCommands.Controls.Add(Me.Button_I2CFRAM_RangeVerify)
        Me.Panel_I2CFRAM_DeviceCommands.Controls.Add(Me.Label15)
        Me.Panel_I2CFRAM_DeviceCommands.Controls.Add(Me.Button_I2CFRAM_RangeRead)
        Me.Panel_I2CFRAM_DeviceCommands.Location = New System.Drawing.Point(6, 256)
        Me.Panel_I2CFRAM_DeviceCommands.Name = "Panel_I2CFRAM_DeviceCommands"
        Me.Panel_I2CFRAM_DeviceCommands.Size = New System.Drawing.Size(250, 281)
        Me.Panel_I2CFRAM_DeviceCommands.TabIndex = 15
        '
        'TextBox_I2CFRAM_FillValue
        '
        Me.TextBox_I2CFRAM_FillValue.Location = New System.Drawing.Point(200, 155)
        Me.TextBox_I2CFRAM_FillValue.MaxLength = 2
        Me.TextBox_I2CFRAM_FillValue.Name = "TextBox_I2CFRAM_FillValue"
        Me.TextBox_I2CFRAM_FillValue.Size = New System.Drawing.Size(34, 20)
        Me.TextBox_I2CFRAM_FillValue.TabIndex = 9
        Me.TextBox_I2CFRAM_FillValue.Text = "00"
        Me.TextBox_I2CFRAM_FillValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button_I2CFRAM_RangeFill
        '
        Me.Button_I2CFRAM_RangeFill.Location = New System.Drawing.Point(65, 147)
        Me.Button_I2CFRAM_RangeFill.Name = "Button_I2CFRAM_RangeFill"
        Me.Button_I2CFRAM_RangeFill.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CFRAM_RangeFill.TabIndex = 8
        Me.Button_I2CFRAM_RangeFill.Text = "RANGE FILL"
        Me.Button_I2CFRAM_RangeFill.UseVisualStyleBackColor = True
        '
        'Button_I2CFRAM_Exit
        '
        Me.Button_I2CFRAM_Exit.Location = New System.Drawing.Point(65, 231)
        Me.Button_I2CFRAM_Exit.Name = "Button_I2CFRAM_Exit"
        Me.Button_I2CFRAM_Exit.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CFRAM_Exit.TabIndex = 7
        Me.Button_I2CFRAM_Exit.Text = "EXIT"
        Me.Button_I2CFRAM_Exit.UseVisualStyleBackColor = True
        '
        'Button_I2CFRAM_RangeErase
        '
        Me.Button_I2CFRAM_RangeErase.Location = New System.Drawing.Point(65, 189)
        Me.Button_I2CFRAM_RangeErase.Name = "Button_I2CFRAM_RangeErase"
        Me.Button_I2CFRAM_RangeErase.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CFRAM_RangeErase.TabIndex = 6
        Me.Button_I2CFRAM_RangeErase.Text = "RANGE ERASE"
        Me.Button_I2CFRAM_RangeErase.UseVisualStyleBackColor = True
        '
        'Button_I2CFRAM_RangeWrite
        '
        Me.Button_I2CFRAM_RangeWrite.Location = New System.Drawing.Point(65, 105)
        Me.Button_I2CFRAM_RangeWrite.Name = "Button_I2CFRAM_RangeWrite"
        Me.Button_I2CFRAM_RangeWrite.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CFRAM_RangeWrite.TabIndex = 5
        Me.Button_I2CFRAM_RangeWrite.Text = "RANGE WRITE"
        Me.Button_I2CFRAM_RangeWrite.UseVisualStyleBackColor = True
        '
        'Button_I2CFRAM_RangeVerify
        '
        Me.Button_I2CFRAM_RangeVerify.Location = New System.Drawing.Point(65, 63)
        Me.Button_I2CFRAM_RangeVerify.Name = "Button_I2CFRAM_RangeVerify"
        Me.Button_I2CFRAM_RangeVerify.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CFRAM_RangeVerify.TabIndex = 4
        Me.Button_I2CFRAM_RangeVerify.Text = "RANGE VERIFY"
        Me.Button_I2CFRAM_RangeVerify.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(250, 18)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Device Commands"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_I2CFRAM_RangeRead
        '
        Me.Button_I2CFRAM_RangeRead.Location = New System.Drawing.Point(65, 21)
        Me.Button_I2CFRAM_RangeRead.Name = "Button_I2CFRAM_RangeRead"
        Me.Button_I2CFRAM_RangeRead.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CFRAM_RangeRead.TabIndex = 3
        Me.Button_I2CFRAM_RangeRead.Text = "RANGE READ"
        Me.Button_I2CFRAM_RangeRead.UseVisualStyleBackColor = True
        '
        'Panel_I2CFRAM_AddressRange
        '
        Me.Panel_I2CFRAM_AddressRange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_I2CFRAM_AddressRange.Controls.Add(Me.Button_I2CFRAM_FullRange)
        Me.Panel_I2CFRAM_AddressRange.Controls.Add(Me.RadioButton_I2CFRAM_AddressRange_Manual)
        Me.Panel_I2CFRAM_AddressRange.Controls.Add(Me.RadioButton_I2CFRAM_AddessRange_Auto)
        Me.Panel_I2CFRAM_AddressRange.Controls.Add(Me.Label16)
        Me.Panel_I2CFRAM_AddressRange.Controls.Add(Me.TextBox_I2CFRAM_EndAddress)
        Me.Panel_I2CFRAM_AddressRange.Controls.Add(Me.TextBox_I2CFRAM_StartAddress)
        Me.Panel_I2CFRAM_AddressRange.Location = New System.Drawing.Point(6, 83)
        Me.Panel_I2CFRAM_AddressRange.Name = "Panel_I2CFRAM_AddressRange"
        Me.Panel_I2CFRAM_AddressRange.Size = New System.Drawing.Size(250, 171)
        Me.Panel_I2CFRAM_AddressRange.TabIndex = 14
        '
        'Button_I2CFRAM_FullRange
        '
        Me.Button_I2CFRAM_FullRange.Location = New System.Drawing.Point(-2, 110)
        Me.Button_I2CFRAM_FullRange.Name = "Button_I2CFRAM_FullRange"
        Me.Button_I2CFRAM_FullRange.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CFRAM_FullRange.TabIndex = 10
        Me.Button_I2CFRAM_FullRange.Text = "Set I2C FRam Full Range"
        Me.Button_I2CFRAM_FullRange.UseVisualStyleBackColor = True
        '
        'RadioButton_I2CFRAM_AddressRange_Manual
        '
        Me.RadioButton_I2CFRAM_AddressRange_Manual.AutoSize = True
        Me.RadioButton_I2CFRAM_AddressRange_Manual.Location = New System.Drawing.Point(13, 46)
        Me.RadioButton_I2CFRAM_AddressRange_Manual.Name = "RadioButton_I2CFRAM_AddressRange_Manual"
        Me.RadioButton_I2CFRAM_AddressRange_Manual.Size = New System.Drawing.Size(67, 18)
        Me.RadioButton_I2CFRAM_AddressRange_Manual.TabIndex = 7
        Me.RadioButton_I2CFRAM_AddressRange_Manual.Text = "Manual"
        Me.RadioButton_I2CFRAM_AddressRange_Manual.UseVisualStyleBackColor = True
        '
        'RadioButton_I2CFRAM_AddessRange_Auto
        '
        Me.RadioButton_I2CFRAM_AddessRange_Auto.AutoSize = True
        Me.RadioButton_I2CFRAM_AddessRange_Auto.Checked = True
        Me.RadioButton_I2CFRAM_AddessRange_Auto.Location = New System.Drawing.Point(13, 25)
        Me.RadioButton_I2CFRAM_AddessRange_Auto.Name = "RadioButton_I2CFRAM_AddessRange_Auto"
        Me.RadioButton_I2CFRAM_AddessRange_Auto.Size = New System.Drawing.Size(186, 18)
        Me.RadioButton_I2CFRAM_AddessRange_Auto.TabIndex = 6
        Me.RadioButton_I2CFRAM_AddessRange_Auto.TabStop = True
        Me.RadioButton_I2CFRAM_AddessRange_Auto.Text = "Automatic (from window)"
        Me.RadioButton_I2CFRAM_AddessRange_Auto.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(-2, -2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(250, 20)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Address Range"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox_I2CFRAM_EndAddress
        '
        Me.TextBox_I2CFRAM_EndAddress.Location = New System.Drawing.Point(127, 70)
        Me.TextBox_I2CFRAM_EndAddress.Name = "TextBox_I2CFRAM_EndAddress"
        Me.TextBox_I2CFRAM_EndAddress.Size = New System.Drawing.Size(121, 20)
        Me.TextBox_I2CFRAM_EndAddress.TabIndex = 5
        Me.TextBox_I2CFRAM_EndAddress.Text = "0001FF"
        Me.TextBox_I2CFRAM_EndAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox_I2CFRAM_StartAddress
        '
        Me.TextBox_I2CFRAM_StartAddress.Location = New System.Drawing.Point(-2, 70)
        Me.TextBox_I2CFRAM_StartAddress.Name = "TextBox_I2CFRAM_StartAddress"
        Me.TextBox_I2CFRAM_StartAddress.Size = New System.Drawing.Size(129, 20)
        Me.TextBox_I2CFRAM_StartAddress.TabIndex = 4
        Me.TextBox_I2CFRAM_StartAddress.Text = "000000"
        Me.TextBox_I2CFRAM_StartAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel_I2CFRAM_WindowOptions
        '
        Me.Panel_I2CFRAM_WindowOptions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_I2CFRAM_WindowOptions.Controls.Add(Me.Button_I2CFRAM_EraseWindow)
        Me.Panel_I2CFRAM_WindowOptions.Controls.Add(Me.RadioButton_I2CFRAM_WindowRelAddress)
        Me.Panel_I2CFRAM_WindowOptions.Controls.Add(Me.RadioButton_I2CFRAM_WindowAbsAddress)
        Me.Panel_I2CFRAM_WindowOptions.Controls.Add(Me.Label17)
        Me.Panel_I2CFRAM_WindowOptions.Location = New System.Drawing.Point(6, 538)
        Me.Panel_I2CFRAM_WindowOptions.Name = "Panel_I2CFRAM_WindowOptions"
        Me.Panel_I2CFRAM_WindowOptions.Size = New System.Drawing.Size(252, 139)
        Me.Panel_I2CFRAM_WindowOptions.TabIndex = 13
        '
        'Button_I2CFRAM_EraseWindow
        '
        Me.Button_I2CFRAM_EraseWindow.Location = New System.Drawing.Point(63, 84)
        Me.Button_I2CFRAM_EraseWindow.Name = "Button_I2CFRAM_EraseWindow"
        Me.Button_I2CFRAM_EraseWindow.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CFRAM_EraseWindow.TabIndex = 8
        Me.Button_I2CFRAM_EraseWindow.Text = "Erase Window"
        Me.Button_I2CFRAM_EraseWindow.UseVisualStyleBackColor = True
        '
        'RadioButton_I2CFRAM_WindowRelAddress
        '
        Me.RadioButton_I2CFRAM_WindowRelAddress.AutoSize = True
        Me.RadioButton_I2CFRAM_WindowRelAddress.Location = New System.Drawing.Point(18, 60)
        Me.RadioButton_I2CFRAM_WindowRelAddress.Name = "RadioButton_I2CFRAM_WindowRelAddress"
        Me.RadioButton_I2CFRAM_WindowRelAddress.Size = New System.Drawing.Size(144, 18)
        Me.RadioButton_I2CFRAM_WindowRelAddress.TabIndex = 2
        Me.RadioButton_I2CFRAM_WindowRelAddress.Text = "Relocatable Block"
        Me.RadioButton_I2CFRAM_WindowRelAddress.UseVisualStyleBackColor = True
        '
        'RadioButton_I2CFRAM_WindowAbsAddress
        '
        Me.RadioButton_I2CFRAM_WindowAbsAddress.AutoSize = True
        Me.RadioButton_I2CFRAM_WindowAbsAddress.Checked = True
        Me.RadioButton_I2CFRAM_WindowAbsAddress.Location = New System.Drawing.Point(18, 36)
        Me.RadioButton_I2CFRAM_WindowAbsAddress.Name = "RadioButton_I2CFRAM_WindowAbsAddress"
        Me.RadioButton_I2CFRAM_WindowAbsAddress.Size = New System.Drawing.Size(151, 18)
        Me.RadioButton_I2CFRAM_WindowAbsAddress.TabIndex = 1
        Me.RadioButton_I2CFRAM_WindowAbsAddress.TabStop = True
        Me.RadioButton_I2CFRAM_WindowAbsAddress.Text = "Absolute Addresses"
        Me.RadioButton_I2CFRAM_WindowAbsAddress.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(-2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(250, 18)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Window Block Options"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(250, 49)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "I2C FRAM"
        '
        'TabPage_I2C_EEprom
        '
        Me.TabPage_I2C_EEprom.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage_I2C_EEprom.Controls.Add(Me.TableLayoutPanel_I2CEE)
        Me.TabPage_I2C_EEprom.Controls.Add(Me.Panel_I2CEE_DeviceCommands)
        Me.TabPage_I2C_EEprom.Controls.Add(Me.Panel_I2CEE_AddressRange)
        Me.TabPage_I2C_EEprom.Controls.Add(Me.Panel_I2CEE_WindowOptions)
        Me.TabPage_I2C_EEprom.Controls.Add(Me.Label4)
        Me.TabPage_I2C_EEprom.Location = New System.Drawing.Point(4, 23)
        Me.TabPage_I2C_EEprom.Name = "TabPage_I2C_EEprom"
        Me.TabPage_I2C_EEprom.Size = New System.Drawing.Size(1191, 702)
        Me.TabPage_I2C_EEprom.TabIndex = 3
        Me.TabPage_I2C_EEprom.Text = "I2C_EEprom"
        '
        'TableLayoutPanel_I2CEE
        '
        Me.TableLayoutPanel_I2CEE.ColumnCount = 3
        Me.TableLayoutPanel_I2CEE.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel_I2CEE.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_I2CEE.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 416.0!))
        Me.TableLayoutPanel_I2CEE.Controls.Add(Me.RichTextBox_I2CEE_InputOutput, 2, 1)
        Me.TableLayoutPanel_I2CEE.Controls.Add(Me.ToolStrip_I2CEE, 2, 0)
        Me.TableLayoutPanel_I2CEE.Controls.Add(Me.Button_I2CEE_FromInput, 1, 4)
        Me.TableLayoutPanel_I2CEE.Controls.Add(Me.Button_I2CEE_ToOut, 1, 3)
        Me.TableLayoutPanel_I2CEE.Controls.Add(Me.Button_I2CEE_EraseWindowIO, 1, 6)
        Me.TableLayoutPanel_I2CEE.Controls.Add(Me.RichTextBox_I2CEE_Device, 0, 1)
        Me.TableLayoutPanel_I2CEE.Location = New System.Drawing.Point(261, 3)
        Me.TableLayoutPanel_I2CEE.Name = "TableLayoutPanel_I2CEE"
        Me.TableLayoutPanel_I2CEE.RowCount = 8
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CEE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_I2CEE.Size = New System.Drawing.Size(925, 699)
        Me.TableLayoutPanel_I2CEE.TabIndex = 17
        '
        'RichTextBox_I2CEE_InputOutput
        '
        Me.RichTextBox_I2CEE_InputOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox_I2CEE_InputOutput.Location = New System.Drawing.Point(512, 28)
        Me.RichTextBox_I2CEE_InputOutput.Name = "RichTextBox_I2CEE_InputOutput"
        Me.RichTextBox_I2CEE_InputOutput.ReadOnly = True
        Me.TableLayoutPanel_I2CEE.SetRowSpan(Me.RichTextBox_I2CEE_InputOutput, 6)
        Me.RichTextBox_I2CEE_InputOutput.Size = New System.Drawing.Size(410, 642)
        Me.RichTextBox_I2CEE_InputOutput.TabIndex = 8
        Me.RichTextBox_I2CEE_InputOutput.Text = ""
        '
        'ToolStrip_I2CEE
        '
        Me.ToolStrip_I2CEE.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApriToolStripButton_I2CEE, Me.SalvaToolStripButton_I2CEE, Me.ToolStripSeparator2, Me.ToolStripButton4})
        Me.ToolStrip_I2CEE.Location = New System.Drawing.Point(509, 0)
        Me.ToolStrip_I2CEE.Name = "ToolStrip_I2CEE"
        Me.ToolStrip_I2CEE.Size = New System.Drawing.Size(416, 25)
        Me.ToolStrip_I2CEE.TabIndex = 9
        Me.ToolStrip_I2CEE.Text = "ToolStrip1"
        '
        'ApriToolStripButton_I2CEE
        '
        Me.ApriToolStripButton_I2CEE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ApriToolStripButton_I2CEE.Image = CType(resources.GetObject("ApriToolStripButton_I2CEE.Image"), System.Drawing.Image)
        Me.ApriToolStripButton_I2CEE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ApriToolStripButton_I2CEE.Name = "ApriToolStripButton_I2CEE"
        Me.ApriToolStripButton_I2CEE.Size = New System.Drawing.Size(23, 22)
        Me.ApriToolStripButton_I2CEE.Text = "&Apri"
        '
        'SalvaToolStripButton_I2CEE
        '
        Me.SalvaToolStripButton_I2CEE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SalvaToolStripButton_I2CEE.Image = CType(resources.GetObject("SalvaToolStripButton_I2CEE.Image"), System.Drawing.Image)
        Me.SalvaToolStripButton_I2CEE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SalvaToolStripButton_I2CEE.Name = "SalvaToolStripButton_I2CEE"
        Me.SalvaToolStripButton_I2CEE.Size = New System.Drawing.Size(23, 22)
        Me.SalvaToolStripButton_I2CEE.Text = "&Salva"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "&?"
        Me.ToolStripButton4.Visible = False
        '
        'Button_I2CEE_FromInput
        '
        Me.Button_I2CEE_FromInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_I2CEE_FromInput.Location = New System.Drawing.Point(419, 381)
        Me.Button_I2CEE_FromInput.Name = "Button_I2CEE_FromInput"
        Me.Button_I2CEE_FromInput.Size = New System.Drawing.Size(87, 43)
        Me.Button_I2CEE_FromInput.TabIndex = 11
        Me.Button_I2CEE_FromInput.Text = "<--- From"
        Me.Button_I2CEE_FromInput.UseVisualStyleBackColor = True
        '
        'Button_I2CEE_ToOut
        '
        Me.Button_I2CEE_ToOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_I2CEE_ToOut.Location = New System.Drawing.Point(419, 273)
        Me.Button_I2CEE_ToOut.Name = "Button_I2CEE_ToOut"
        Me.Button_I2CEE_ToOut.Size = New System.Drawing.Size(87, 43)
        Me.Button_I2CEE_ToOut.TabIndex = 10
        Me.Button_I2CEE_ToOut.Text = "To --->"
        Me.Button_I2CEE_ToOut.UseVisualStyleBackColor = True
        '
        'Button_I2CEE_EraseWindowIO
        '
        Me.Button_I2CEE_EraseWindowIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_I2CEE_EraseWindowIO.Location = New System.Drawing.Point(419, 597)
        Me.Button_I2CEE_EraseWindowIO.Name = "Button_I2CEE_EraseWindowIO"
        Me.Button_I2CEE_EraseWindowIO.Size = New System.Drawing.Size(87, 43)
        Me.Button_I2CEE_EraseWindowIO.TabIndex = 12
        Me.Button_I2CEE_EraseWindowIO.Text = "ERASE --->"
        Me.Button_I2CEE_EraseWindowIO.UseVisualStyleBackColor = True
        '
        'RichTextBox_I2CEE_Device
        '
        Me.RichTextBox_I2CEE_Device.Location = New System.Drawing.Point(3, 28)
        Me.RichTextBox_I2CEE_Device.Name = "RichTextBox_I2CEE_Device"
        Me.RichTextBox_I2CEE_Device.ReadOnly = True
        Me.TableLayoutPanel_I2CEE.SetRowSpan(Me.RichTextBox_I2CEE_Device, 6)
        Me.RichTextBox_I2CEE_Device.Size = New System.Drawing.Size(410, 642)
        Me.RichTextBox_I2CEE_Device.TabIndex = 7
        Me.RichTextBox_I2CEE_Device.Text = ""
        '
        'Panel_I2CEE_DeviceCommands
        '
        Me.Panel_I2CEE_DeviceCommands.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_I2CEE_DeviceCommands.Controls.Add(Me.TextBox_I2CEE_FillValue)
        Me.Panel_I2CEE_DeviceCommands.Controls.Add(Me.Button_I2CEE_RangeFill)
        Me.Panel_I2CEE_DeviceCommands.Controls.Add(Me.Button_I2CEE_Exit)
        Me.Panel_I2CEE_DeviceCommands.Controls.Add(Me.Button_I2CEE_RangeErase)
        Me.Panel_I2CEE_DeviceCommands.Controls.Add(Me.Button_I2CEE_RangeWrite)
        Me.Panel_I2CEE_DeviceCommands.Controls.Add(Me.Button_I2CEE_RangeVerify)
        Me.Panel_I2CEE_DeviceCommands.Controls.Add(Me.Label12)
        Me.Panel_I2CEE_DeviceCommands.Controls.Add(Me.Button_I2CEE_RangeRead)
        Me.Panel_I2CEE_DeviceCommands.Location = New System.Drawing.Point(6, 256)
        Me.Panel_I2CEE_DeviceCommands.Name = "Panel_I2CEE_DeviceCommands"
        Me.Panel_I2CEE_DeviceCommands.Size = New System.Drawing.Size(250, 281)
        Me.Panel_I2CEE_DeviceCommands.TabIndex = 11
        '
        'TextBox_I2CEE_FillValue
        '
        Me.TextBox_I2CEE_FillValue.Location = New System.Drawing.Point(200, 155)
        Me.TextBox_I2CEE_FillValue.MaxLength = 2
        Me.TextBox_I2CEE_FillValue.Name = "TextBox_I2CEE_FillValue"
        Me.TextBox_I2CEE_FillValue.Size = New System.Drawing.Size(34, 20)
        Me.TextBox_I2CEE_FillValue.TabIndex = 9
        Me.TextBox_I2CEE_FillValue.Text = "00"
        Me.TextBox_I2CEE_FillValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button_I2CEE_RangeFill
        '
        Me.Button_I2CEE_RangeFill.Location = New System.Drawing.Point(65, 147)
        Me.Button_I2CEE_RangeFill.Name = "Button_I2CEE_RangeFill"
        Me.Button_I2CEE_RangeFill.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CEE_RangeFill.TabIndex = 8
        Me.Button_I2CEE_RangeFill.Text = "RANGE FILL"
        Me.Button_I2CEE_RangeFill.UseVisualStyleBackColor = True
        '
        'Button_I2CEE_Exit
        '
        Me.Button_I2CEE_Exit.Location = New System.Drawing.Point(65, 231)
        Me.Button_I2CEE_Exit.Name = "Button_I2CEE_Exit"
        Me.Button_I2CEE_Exit.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CEE_Exit.TabIndex = 7
        Me.Button_I2CEE_Exit.Text = "EXIT"
        Me.Button_I2CEE_Exit.UseVisualStyleBackColor = True
        '
        'Button_I2CEE_RangeErase
        '
        Me.Button_I2CEE_RangeErase.Location = New System.Drawing.Point(65, 189)
        Me.Button_I2CEE_RangeErase.Name = "Button_I2CEE_RangeErase"
        Me.Button_I2CEE_RangeErase.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CEE_RangeErase.TabIndex = 6
        Me.Button_I2CEE_RangeErase.Text = "RANGE ERASE"
        Me.Button_I2CEE_RangeErase.UseVisualStyleBackColor = True
        '
        'Button_I2CEE_RangeWrite
        '
        Me.Button_I2CEE_RangeWrite.Location = New System.Drawing.Point(65, 105)
        Me.Button_I2CEE_RangeWrite.Name = "Button_I2CEE_RangeWrite"
        Me.Button_I2CEE_RangeWrite.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CEE_RangeWrite.TabIndex = 5
        Me.Button_I2CEE_RangeWrite.Text = "RANGE WRITE"
        Me.Button_I2CEE_RangeWrite.UseVisualStyleBackColor = True
        '
        'Button_I2CEE_RangeVerify
        '
        Me.Button_I2CEE_RangeVerify.Location = New System.Drawing.Point(65, 63)
        Me.Button_I2CEE_RangeVerify.Name = "Button_I2CEE_RangeVerify"
        Me.Button_I2CEE_RangeVerify.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CEE_RangeVerify.TabIndex = 4
        Me.Button_I2CEE_RangeVerify.Text = "RANGE VERIFY"
        Me.Button_I2CEE_RangeVerify.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(250, 18)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Device Commands"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_I2CEE_RangeRead
        '
        Me.Button_I2CEE_RangeRead.Location = New System.Drawing.Point(65, 21)
        Me.Button_I2CEE_RangeRead.Name = "Button_I2CEE_RangeRead"
        Me.Button_I2CEE_RangeRead.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CEE_RangeRead.TabIndex = 3
        Me.Button_I2CEE_RangeRead.Text = "RANGE READ"
        Me.Button_I2CEE_RangeRead.UseVisualStyleBackColor = True
        '
        'Panel_I2CEE_AddressRange
        '
        Me.Panel_I2CEE_AddressRange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_I2CEE_AddressRange.Controls.Add(Me.Button_I2CEE_FullRange)
        Me.Panel_I2CEE_AddressRange.Controls.Add(Me.RadioButton_I2CEE_AddressRange_Manual)
        Me.Panel_I2CEE_AddressRange.Controls.Add(Me.RadioButton_I2CEE_AddessRange_Auto)
        Me.Panel_I2CEE_AddressRange.Controls.Add(Me.Label13)
        Me.Panel_I2CEE_AddressRange.Controls.Add(Me.TextBox_I2CEE_EndAddress)
        Me.Panel_I2CEE_AddressRange.Controls.Add(Me.TextBox_I2CEE_StartAddress)
        Me.Panel_I2CEE_AddressRange.Location = New System.Drawing.Point(6, 83)
        Me.Panel_I2CEE_AddressRange.Name = "Panel_I2CEE_AddressRange"
        Me.Panel_I2CEE_AddressRange.Size = New System.Drawing.Size(250, 171)
        Me.Panel_I2CEE_AddressRange.TabIndex = 10
        '
        'Button_I2CEE_FullRange
        '
        Me.Button_I2CEE_FullRange.Location = New System.Drawing.Point(-2, 110)
        Me.Button_I2CEE_FullRange.Name = "Button_I2CEE_FullRange"
        Me.Button_I2CEE_FullRange.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CEE_FullRange.TabIndex = 10
        Me.Button_I2CEE_FullRange.Text = "Set I2C EEprom Full Range"
        Me.Button_I2CEE_FullRange.UseVisualStyleBackColor = True
        '
        'RadioButton_I2CEE_AddressRange_Manual
        '
        Me.RadioButton_I2CEE_AddressRange_Manual.AutoSize = True
        Me.RadioButton_I2CEE_AddressRange_Manual.Location = New System.Drawing.Point(13, 46)
        Me.RadioButton_I2CEE_AddressRange_Manual.Name = "RadioButton_I2CEE_AddressRange_Manual"
        Me.RadioButton_I2CEE_AddressRange_Manual.Size = New System.Drawing.Size(67, 18)
        Me.RadioButton_I2CEE_AddressRange_Manual.TabIndex = 7
        Me.RadioButton_I2CEE_AddressRange_Manual.Text = "Manual"
        Me.RadioButton_I2CEE_AddressRange_Manual.UseVisualStyleBackColor = True
        '
        'RadioButton_I2CEE_AddessRange_Auto
        '
        Me.RadioButton_I2CEE_AddessRange_Auto.AutoSize = True
        Me.RadioButton_I2CEE_AddessRange_Auto.Checked = True
        Me.RadioButton_I2CEE_AddessRange_Auto.Location = New System.Drawing.Point(13, 25)
        Me.RadioButton_I2CEE_AddessRange_Auto.Name = "RadioButton_I2CEE_AddessRange_Auto"
        Me.RadioButton_I2CEE_AddessRange_Auto.Size = New System.Drawing.Size(186, 18)
        Me.RadioButton_I2CEE_AddessRange_Auto.TabIndex = 6
        Me.RadioButton_I2CEE_AddessRange_Auto.TabStop = True
        Me.RadioButton_I2CEE_AddessRange_Auto.Text = "Automatic (from window)"
        Me.RadioButton_I2CEE_AddessRange_Auto.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(-2, -2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(250, 20)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Address Range"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox_I2CEE_EndAddress
        '
        Me.TextBox_I2CEE_EndAddress.Location = New System.Drawing.Point(127, 70)
        Me.TextBox_I2CEE_EndAddress.Name = "TextBox_I2CEE_EndAddress"
        Me.TextBox_I2CEE_EndAddress.Size = New System.Drawing.Size(121, 20)
        Me.TextBox_I2CEE_EndAddress.TabIndex = 5
        Me.TextBox_I2CEE_EndAddress.Text = "01FFFF"
        Me.TextBox_I2CEE_EndAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox_I2CEE_StartAddress
        '
        Me.TextBox_I2CEE_StartAddress.Location = New System.Drawing.Point(-2, 70)
        Me.TextBox_I2CEE_StartAddress.Name = "TextBox_I2CEE_StartAddress"
        Me.TextBox_I2CEE_StartAddress.Size = New System.Drawing.Size(129, 20)
        Me.TextBox_I2CEE_StartAddress.TabIndex = 4
        Me.TextBox_I2CEE_StartAddress.Text = "000000"
        Me.TextBox_I2CEE_StartAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel_I2CEE_WindowOptions
        '
        Me.Panel_I2CEE_WindowOptions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_I2CEE_WindowOptions.Controls.Add(Me.Button_I2CEE_EraseWindow)
        Me.Panel_I2CEE_WindowOptions.Controls.Add(Me.RadioButton_I2CEE_WindowRelAddress)
        Me.Panel_I2CEE_WindowOptions.Controls.Add(Me.RadioButton_I2CEE_WindowAbsAddress)
        Me.Panel_I2CEE_WindowOptions.Controls.Add(Me.Label14)
        Me.Panel_I2CEE_WindowOptions.Location = New System.Drawing.Point(6, 538)
        Me.Panel_I2CEE_WindowOptions.Name = "Panel_I2CEE_WindowOptions"
        Me.Panel_I2CEE_WindowOptions.Size = New System.Drawing.Size(252, 139)
        Me.Panel_I2CEE_WindowOptions.TabIndex = 9
        '
        'Button_I2CEE_EraseWindow
        '
        Me.Button_I2CEE_EraseWindow.Location = New System.Drawing.Point(63, 84)
        Me.Button_I2CEE_EraseWindow.Name = "Button_I2CEE_EraseWindow"
        Me.Button_I2CEE_EraseWindow.Size = New System.Drawing.Size(129, 36)
        Me.Button_I2CEE_EraseWindow.TabIndex = 8
        Me.Button_I2CEE_EraseWindow.Text = "Erase Window"
        Me.Button_I2CEE_EraseWindow.UseVisualStyleBackColor = True
        '
        'RadioButton_I2CEE_WindowRelAddress
        '
        Me.RadioButton_I2CEE_WindowRelAddress.AutoSize = True
        Me.RadioButton_I2CEE_WindowRelAddress.Location = New System.Drawing.Point(18, 60)
        Me.RadioButton_I2CEE_WindowRelAddress.Name = "RadioButton_I2CEE_WindowRelAddress"
        Me.RadioButton_I2CEE_WindowRelAddress.Size = New System.Drawing.Size(144, 18)
        Me.RadioButton_I2CEE_WindowRelAddress.TabIndex = 2
        Me.RadioButton_I2CEE_WindowRelAddress.Text = "Relocatable Block"
        Me.RadioButton_I2CEE_WindowRelAddress.UseVisualStyleBackColor = True
        '
        'RadioButton_I2CEE_WindowAbsAddress
        '
        Me.RadioButton_I2CEE_WindowAbsAddress.AutoSize = True
        Me.RadioButton_I2CEE_WindowAbsAddress.Checked = True
        Me.RadioButton_I2CEE_WindowAbsAddress.Location = New System.Drawing.Point(18, 36)
        Me.RadioButton_I2CEE_WindowAbsAddress.Name = "RadioButton_I2CEE_WindowAbsAddress"
        Me.RadioButton_I2CEE_WindowAbsAddress.Size = New System.Drawing.Size(151, 18)
        Me.RadioButton_I2CEE_WindowAbsAddress.TabIndex = 1
        Me.RadioButton_I2CEE_WindowAbsAddress.TabStop = True
        Me.RadioButton_I2CEE_WindowAbsAddress.Text = "Absolute Addresses"
        Me.RadioButton_I2CEE_WindowAbsAddress.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(-2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(250, 18)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Window Block Options"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Yellow
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(250, 49)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "I2C EEprom"
        '
        'TabPage_I2C_Clock
        '
        Me.TabPage_I2C_Clock.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage_I2C_Clock.Controls.Add(Me.Button_CLOCK_Now)
        Me.TabPage_I2C_Clock.Controls.Add(Me.Button_CLOCK_Cancel)
        Me.TabPage_I2C_Clock.Controls.Add(Me.Button_CLOCK_Ok)
        Me.TabPage_I2C_Clock.Controls.Add(Me.Button_CLOCK_Setup)
        Me.TabPage_I2C_Clock.Controls.Add(Me.Panel1)
        Me.TabPage_I2C_Clock.Controls.Add(Me.Panel_CLOCK)
        Me.TabPage_I2C_Clock.Controls.Add(Me.Label5)
        Me.TabPage_I2C_Clock.Location = New System.Drawing.Point(4, 23)
        Me.TabPage_I2C_Clock.Name = "TabPage_I2C_Clock"
        Me.TabPage_I2C_Clock.Size = New System.Drawing.Size(1191, 702)
        Me.TabPage_I2C_Clock.TabIndex = 4
        Me.TabPage_I2C_Clock.Text = "I2C_Clock"
        '
        'Button_CLOCK_Now
        '
        Me.Button_CLOCK_Now.Location = New System.Drawing.Point(391, 364)
        Me.Button_CLOCK_Now.Name = "Button_CLOCK_Now"
        Me.Button_CLOCK_Now.Size = New System.Drawing.Size(131, 53)
        Me.Button_CLOCK_Now.TabIndex = 16
        Me.Button_CLOCK_Now.Text = "NOW"
        Me.Button_CLOCK_Now.UseVisualStyleBackColor = True
        '
        'Button_CLOCK_Cancel
        '
        Me.Button_CLOCK_Cancel.Location = New System.Drawing.Point(566, 364)
        Me.Button_CLOCK_Cancel.Name = "Button_CLOCK_Cancel"
        Me.Button_CLOCK_Cancel.Size = New System.Drawing.Size(131, 53)
        Me.Button_CLOCK_Cancel.TabIndex = 15
        Me.Button_CLOCK_Cancel.Text = "Cancel"
        Me.Button_CLOCK_Cancel.UseVisualStyleBackColor = True
        '
        'Button_CLOCK_Ok
        '
        Me.Button_CLOCK_Ok.Location = New System.Drawing.Point(726, 364)
        Me.Button_CLOCK_Ok.Name = "Button_CLOCK_Ok"
        Me.Button_CLOCK_Ok.Size = New System.Drawing.Size(131, 53)
        Me.Button_CLOCK_Ok.TabIndex = 14
        Me.Button_CLOCK_Ok.Text = "OK"
        Me.Button_CLOCK_Ok.UseVisualStyleBackColor = True
        '
        'Button_CLOCK_Setup
        '
        Me.Button_CLOCK_Setup.Location = New System.Drawing.Point(566, 305)
        Me.Button_CLOCK_Setup.Name = "Button_CLOCK_Setup"
        Me.Button_CLOCK_Setup.Size = New System.Drawing.Size(131, 53)
        Me.Button_CLOCK_Setup.TabIndex = 13
        Me.Button_CLOCK_Setup.Text = "Setup"
        Me.Button_CLOCK_Setup.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CheckBox_CLOCK_Mode12H)
        Me.Panel1.Controls.Add(Me.CheckBox_CLOCK_VbattEnable)
        Me.Panel1.Controls.Add(Me.CheckBox_CLOCK_OscRun)
        Me.Panel1.Controls.Add(Me.CheckBox_CLOCK_OscEnable)
        Me.Panel1.Controls.Add(Me.CheckBox_CLOCK_PowerFail)
        Me.Panel1.Location = New System.Drawing.Point(370, 464)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(509, 159)
        Me.Panel1.TabIndex = 12
        '
        'CheckBox_CLOCK_Mode12H
        '
        Me.CheckBox_CLOCK_Mode12H.AutoSize = True
        Me.CheckBox_CLOCK_Mode12H.Enabled = False
        Me.CheckBox_CLOCK_Mode12H.Location = New System.Drawing.Point(16, 115)
        Me.CheckBox_CLOCK_Mode12H.Name = "CheckBox_CLOCK_Mode12H"
        Me.CheckBox_CLOCK_Mode12H.Size = New System.Drawing.Size(96, 18)
        Me.CheckBox_CLOCK_Mode12H.TabIndex = 4
        Me.CheckBox_CLOCK_Mode12H.Text = "Mode 12 Hr"
        Me.CheckBox_CLOCK_Mode12H.UseVisualStyleBackColor = True
        '
        'CheckBox_CLOCK_VbattEnable
        '
        Me.CheckBox_CLOCK_VbattEnable.AutoSize = True
        Me.CheckBox_CLOCK_VbattEnable.Enabled = False
        Me.CheckBox_CLOCK_VbattEnable.Location = New System.Drawing.Point(16, 91)
        Me.CheckBox_CLOCK_VbattEnable.Name = "CheckBox_CLOCK_VbattEnable"
        Me.CheckBox_CLOCK_VbattEnable.Size = New System.Drawing.Size(117, 18)
        Me.CheckBox_CLOCK_VbattEnable.TabIndex = 3
        Me.CheckBox_CLOCK_VbattEnable.Text = "Vbatt Enabled"
        Me.CheckBox_CLOCK_VbattEnable.UseVisualStyleBackColor = True
        '
        'CheckBox_CLOCK_OscRun
        '
        Me.CheckBox_CLOCK_OscRun.AutoSize = True
        Me.CheckBox_CLOCK_OscRun.Enabled = False
        Me.CheckBox_CLOCK_OscRun.Location = New System.Drawing.Point(16, 67)
        Me.CheckBox_CLOCK_OscRun.Name = "CheckBox_CLOCK_OscRun"
        Me.CheckBox_CLOCK_OscRun.Size = New System.Drawing.Size(124, 18)
        Me.CheckBox_CLOCK_OscRun.TabIndex = 2
        Me.CheckBox_CLOCK_OscRun.Text = "Oscillator Run"
        Me.CheckBox_CLOCK_OscRun.UseVisualStyleBackColor = True
        '
        'CheckBox_CLOCK_OscEnable
        '
        Me.CheckBox_CLOCK_OscEnable.AutoSize = True
        Me.CheckBox_CLOCK_OscEnable.Enabled = False
        Me.CheckBox_CLOCK_OscEnable.Location = New System.Drawing.Point(16, 43)
        Me.CheckBox_CLOCK_OscEnable.Name = "CheckBox_CLOCK_OscEnable"
        Me.CheckBox_CLOCK_OscEnable.Size = New System.Drawing.Size(152, 18)
        Me.CheckBox_CLOCK_OscEnable.TabIndex = 1
        Me.CheckBox_CLOCK_OscEnable.Text = "Oscillator Enabled"
        Me.CheckBox_CLOCK_OscEnable.UseVisualStyleBackColor = True
        '
        'CheckBox_CLOCK_PowerFail
        '
        Me.CheckBox_CLOCK_PowerFail.AutoSize = True
        Me.CheckBox_CLOCK_PowerFail.Enabled = False
        Me.CheckBox_CLOCK_PowerFail.Location = New System.Drawing.Point(16, 19)
        Me.CheckBox_CLOCK_PowerFail.Name = "CheckBox_CLOCK_PowerFail"
        Me.CheckBox_CLOCK_PowerFail.Size = New System.Drawing.Size(96, 18)
        Me.CheckBox_CLOCK_PowerFail.TabIndex = 0
        Me.CheckBox_CLOCK_PowerFail.Text = "Power Fail"
        Me.CheckBox_CLOCK_PowerFail.UseVisualStyleBackColor = True
        '
        'Panel_CLOCK
        '
        Me.Panel_CLOCK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_CLOCK.Controls.Add(Me.NumericUpDown_CLOCK_Second)
        Me.Panel_CLOCK.Controls.Add(Me.Label25)
        Me.Panel_CLOCK.Controls.Add(Me.NumericUpDown_CLOCK_Minute)
        Me.Panel_CLOCK.Controls.Add(Me.Label24)
        Me.Panel_CLOCK.Controls.Add(Me.NumericUpDown_CLOCK_Hour)
        Me.Panel_CLOCK.Controls.Add(Me.Label23)
        Me.Panel_CLOCK.Controls.Add(Me.NumericUpDown_CLOCK_DayOfWeek)
        Me.Panel_CLOCK.Controls.Add(Me.Label20)
        Me.Panel_CLOCK.Controls.Add(Me.Label22)
        Me.Panel_CLOCK.Controls.Add(Me.Label21)
        Me.Panel_CLOCK.Controls.Add(Me.NumericUpDown_CLOCK_Day)
        Me.Panel_CLOCK.Controls.Add(Me.Label19)
        Me.Panel_CLOCK.Controls.Add(Me.NumericUpDown_CLOCK_Year)
        Me.Panel_CLOCK.Controls.Add(Me.NumericUpDown_CLOCK_Month)
        Me.Panel_CLOCK.Enabled = False
        Me.Panel_CLOCK.Location = New System.Drawing.Point(370, 41)
        Me.Panel_CLOCK.Name = "Panel_CLOCK"
        Me.Panel_CLOCK.Size = New System.Drawing.Size(509, 240)
        Me.Panel_CLOCK.TabIndex = 11
        '
        'NumericUpDown_CLOCK_Second
        '
        Me.NumericUpDown_CLOCK_Second.Font = New System.Drawing.Font("Courier New", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown_CLOCK_Second.Location = New System.Drawing.Point(194, 155)
        Me.NumericUpDown_CLOCK_Second.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericUpDown_CLOCK_Second.Name = "NumericUpDown_CLOCK_Second"
        Me.NumericUpDown_CLOCK_Second.Size = New System.Drawing.Size(82, 62)
        Me.NumericUpDown_CLOCK_Second.TabIndex = 26
        Me.NumericUpDown_CLOCK_Second.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown_CLOCK_Second.Value = New Decimal(New Integer() {59, 0, 0, 0})
        '
        'Label25
        '
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(194, 131)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(82, 24)
        Me.Label25.TabIndex = 27
        Me.Label25.Text = "SEC"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumericUpDown_CLOCK_Minute
        '
        Me.NumericUpDown_CLOCK_Minute.Font = New System.Drawing.Font("Courier New", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown_CLOCK_Minute.Location = New System.Drawing.Point(106, 155)
        Me.NumericUpDown_CLOCK_Minute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericUpDown_CLOCK_Minute.Name = "NumericUpDown_CLOCK_Minute"
        Me.NumericUpDown_CLOCK_Minute.Size = New System.Drawing.Size(82, 62)
        Me.NumericUpDown_CLOCK_Minute.TabIndex = 24
        Me.NumericUpDown_CLOCK_Minute.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown_CLOCK_Minute.Value = New Decimal(New Integer() {59, 0, 0, 0})
        '
        'Label24
        '
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(106, 131)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(82, 24)
        Me.Label24.TabIndex = 25
        Me.Label24.Text = "MIN"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumericUpDown_CLOCK_Hour
        '
        Me.NumericUpDown_CLOCK_Hour.Font = New System.Drawing.Font("Courier New", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown_CLOCK_Hour.Location = New System.Drawing.Point(18, 155)
        Me.NumericUpDown_CLOCK_Hour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.NumericUpDown_CLOCK_Hour.Name = "NumericUpDown_CLOCK_Hour"
        Me.NumericUpDown_CLOCK_Hour.Size = New System.Drawing.Size(82, 62)
        Me.NumericUpDown_CLOCK_Hour.TabIndex = 22
        Me.NumericUpDown_CLOCK_Hour.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown_CLOCK_Hour.Value = New Decimal(New Integer() {23, 0, 0, 0})
        '
        'Label23
        '
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(19, 131)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 24)
        Me.Label23.TabIndex = 23
        Me.Label23.Text = "HOUR"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumericUpDown_CLOCK_DayOfWeek
        '
        Me.NumericUpDown_CLOCK_DayOfWeek.Font = New System.Drawing.Font("Courier New", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown_CLOCK_DayOfWeek.Location = New System.Drawing.Point(403, 37)
        Me.NumericUpDown_CLOCK_DayOfWeek.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.NumericUpDown_CLOCK_DayOfWeek.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_CLOCK_DayOfWeek.Name = "NumericUpDown_CLOCK_DayOfWeek"
        Me.NumericUpDown_CLOCK_DayOfWeek.Size = New System.Drawing.Size(82, 62)
        Me.NumericUpDown_CLOCK_DayOfWeek.TabIndex = 18
        Me.NumericUpDown_CLOCK_DayOfWeek.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown_CLOCK_DayOfWeek.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'Label20
        '
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(106, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 24)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "MONTH"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(403, 13)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(82, 24)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "WK DAY"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(194, 13)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(145, 24)
        Me.Label21.TabIndex = 21
        Me.Label21.Text = "YEAR"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumericUpDown_CLOCK_Day
        '
        Me.NumericUpDown_CLOCK_Day.Font = New System.Drawing.Font("Courier New", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown_CLOCK_Day.Location = New System.Drawing.Point(17, 37)
        Me.NumericUpDown_CLOCK_Day.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.NumericUpDown_CLOCK_Day.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_CLOCK_Day.Name = "NumericUpDown_CLOCK_Day"
        Me.NumericUpDown_CLOCK_Day.Size = New System.Drawing.Size(82, 62)
        Me.NumericUpDown_CLOCK_Day.TabIndex = 16
        Me.NumericUpDown_CLOCK_Day.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown_CLOCK_Day.Value = New Decimal(New Integer() {31, 0, 0, 0})
        '
        'Label19
        '
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(17, 13)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(83, 24)
        Me.Label19.TabIndex = 17
        Me.Label19.Text = "DAY"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumericUpDown_CLOCK_Year
        '
        Me.NumericUpDown_CLOCK_Year.Font = New System.Drawing.Font("Courier New", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown_CLOCK_Year.Location = New System.Drawing.Point(194, 37)
        Me.NumericUpDown_CLOCK_Year.Maximum = New Decimal(New Integer() {2099, 0, 0, 0})
        Me.NumericUpDown_CLOCK_Year.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumericUpDown_CLOCK_Year.Name = "NumericUpDown_CLOCK_Year"
        Me.NumericUpDown_CLOCK_Year.Size = New System.Drawing.Size(145, 62)
        Me.NumericUpDown_CLOCK_Year.TabIndex = 20
        Me.NumericUpDown_CLOCK_Year.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown_CLOCK_Year.Value = New Decimal(New Integer() {2099, 0, 0, 0})
        '
        'NumericUpDown_CLOCK_Month
        '
        Me.NumericUpDown_CLOCK_Month.Font = New System.Drawing.Font("Courier New", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown_CLOCK_Month.Location = New System.Drawing.Point(106, 37)
        Me.NumericUpDown_CLOCK_Month.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown_CLOCK_Month.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_CLOCK_Month.Name = "NumericUpDown_CLOCK_Month"
        Me.NumericUpDown_CLOCK_Month.Size = New System.Drawing.Size(82, 62)
        Me.NumericUpDown_CLOCK_Month.TabIndex = 18
        Me.NumericUpDown_CLOCK_Month.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown_CLOCK_Month.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Tan
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(250, 49)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "I2C Clock"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'MemoryControl_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1201, 733)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1_MemoryControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MemoryControl_Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MemoryControl_Form"
        Me.TabControl1_MemoryControl.ResumeLayout(False)
        Me.TabPage_DeviceInfo.ResumeLayout(False)
        Me.TabPage_Flash.ResumeLayout(False)
        Me.TableLayoutPanel_FLASH.ResumeLayout(False)
        Me.TableLayoutPanel_FLASH.PerformLayout()
        Me.ToolStrip_FLASH.ResumeLayout(False)
        Me.ToolStrip_FLASH.PerformLayout()
        Me.Panel_FLASH_DeviceCommands.ResumeLayout(False)
        Me.Panel_FLASH_DeviceCommands.PerformLayout()
        Me.Panel_FLASH_AddressRange.ResumeLayout(False)
        Me.Panel_FLASH_AddressRange.PerformLayout()
        Me.Panel_FLASH_WindowOptions.ResumeLayout(False)
        Me.Panel_FLASH_WindowOptions.PerformLayout()
        Me.TabPage_EEprom.ResumeLayout(False)
        Me.TableLayoutPanel_EEPROM.ResumeLayout(False)
        Me.TableLayoutPanel_EEPROM.PerformLayout()
        Me.ToolStrip_EEPROM.ResumeLayout(False)
        Me.ToolStrip_EEPROM.PerformLayout()
        Me.Panel_EEPROM_WindowOptions.ResumeLayout(False)
        Me.Panel_EEPROM_WindowOptions.PerformLayout()
        Me.Panel_EEPROM_DeviceCommands.ResumeLayout(False)
        Me.Panel_EEPROM_DeviceCommands.PerformLayout()
        Me.Panel_EEPROM_AddressRange.ResumeLayout(False)
        Me.Panel_EEPROM_AddressRange.PerformLayout()
        Me.TabPage_I2C_Fram.ResumeLayout(False)
        Me.TableLayoutPanel_I2CFRAM.ResumeLayout(False)
        Me.TableLayoutPanel_I2CFRAM.PerformLayout()
        Me.ToolStrip_I2CFRAM.ResumeLayout(False)
        Me.ToolStrip_I2CFRAM.PerformLayout()
        Me.Panel_I2CFRAM_DeviceCommands.ResumeLayout(False)
        Me.Panel_I2CFRAM_DeviceCommands.PerformLayout()
        Me.Panel_I2CFRAM_AddressRange.ResumeLayout(False)
        Me.Panel_I2CFRAM_AddressRange.PerformLayout()
        Me.Panel_I2CFRAM_WindowOptions.ResumeLayout(False)
        Me.Panel_I2CFRAM_WindowOptions.PerformLayout()
        Me.TabPage_I2C_EEprom.ResumeLayout(False)
        Me.TableLayoutPanel_I2CEE.ResumeLayout(False)
        Me.TableLayoutPanel_I2CEE.PerformLayout()
        Me.ToolStrip_I2CEE.ResumeLayout(False)
        Me.ToolStrip_I2CEE.PerformLayout()
        Me.Panel_I2CEE_DeviceCommands.ResumeLayout(False)
        Me.Panel_I2CEE_DeviceCommands.PerformLayout()
        Me.Panel_I2CEE_AddressRange.ResumeLayout(False)
        Me.Panel_I2CEE_AddressRange.PerformLayout()
        Me.Panel_I2CEE_WindowOptions.ResumeLayout(False)
        Me.Panel_I2CEE_WindowOptions.PerformLayout()
        Me.TabPage_I2C_Clock.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel_CLOCK.ResumeLayout(False)
        CType(Me.NumericUpDown_CLOCK_Second, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_CLOCK_Minute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_CLOCK_Hour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_CLOCK_DayOfWeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_CLOCK_Day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_CLOCK_Year, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_CLOCK_Month, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
