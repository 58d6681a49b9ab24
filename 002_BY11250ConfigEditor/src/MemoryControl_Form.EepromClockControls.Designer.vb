Partial Class MemoryControl_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button_EEPROM_RangeWrite As System.Windows.Forms.Button
    Friend WithEvents Button_EEPROM_RangeVerify As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button_EEPROM_RangeRead As System.Windows.Forms.Button
    Friend WithEvents Panel_EEPROM_AddressRange As System.Windows.Forms.Panel
    Friend WithEvents RadioButton_EEPROM_AddressRange_Manual As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_EEPROM_AddessRange_Auto As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox_EEPROM_EndAddress As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_EEPROM_StartAddress As System.Windows.Forms.TextBox
    Friend WithEvents Panel_I2CEE_DeviceCommands As System.Windows.Forms.Panel
    Friend WithEvents TextBox_I2CEE_FillValue As System.Windows.Forms.TextBox
    Friend WithEvents Button_I2CEE_RangeFill As System.Windows.Forms.Button
    Friend WithEvents Button_I2CEE_Exit As System.Windows.Forms.Button
    Friend WithEvents Button_I2CEE_RangeErase As System.Windows.Forms.Button
    Friend WithEvents Button_I2CEE_RangeWrite As System.Windows.Forms.Button
    Friend WithEvents Button_I2CEE_RangeVerify As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button_I2CEE_RangeRead As System.Windows.Forms.Button
    Friend WithEvents Panel_I2CEE_AddressRange As System.Windows.Forms.Panel
    Friend WithEvents Button_I2CEE_FullRange As System.Windows.Forms.Button
    Friend WithEvents RadioButton_I2CEE_AddressRange_Manual As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_I2CEE_AddessRange_Auto As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox_I2CEE_EndAddress As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_I2CEE_StartAddress As System.Windows.Forms.TextBox
    Friend WithEvents Panel_I2CEE_WindowOptions As System.Windows.Forms.Panel
    Friend WithEvents Button_I2CEE_EraseWindow As System.Windows.Forms.Button
    Friend WithEvents RadioButton_I2CEE_WindowRelAddress As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_I2CEE_WindowAbsAddress As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TabPage_DeviceInfo As System.Windows.Forms.TabPage
    Friend WithEvents RichTextBox_DeviceInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel_CLOCK As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox_CLOCK_VbattEnable As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_CLOCK_OscRun As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_CLOCK_OscEnable As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_CLOCK_PowerFail As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_CLOCK_Mode12H As System.Windows.Forms.CheckBox
    Friend WithEvents Button_CLOCK_Cancel As System.Windows.Forms.Button
    Friend WithEvents Button_CLOCK_Ok As System.Windows.Forms.Button
    Friend WithEvents Button_CLOCK_Setup As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown_CLOCK_Day As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_CLOCK_DayOfWeek As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label

End Class
