' Reads ranges of device memory into per-memory text buffers, shows them in the form's tabs and
' checks the displayed FLASH data against the device. On load, the FLASH range boxes are filled
' from the CPU spec and the five buffers are cleared, and then MemoryControl_Form_Initialize runs.
' It resets every tab whose buffer is empty to manual-range mode with Verify and Write disabled.
' Each Read button fills its buffer through ReadRangeDevMem; when the result is not empty, it
' shows the data and enables Verify. Whether a buffer is empty is the shared signal that decides
' what Initialize resets and what the Read handlers update.
Partial Public Class MemoryControl_Form
    Inherits System.Windows.Forms.Form

    Private Sub MemoryControl_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox_FLASH_StartAddress.Text = Funzioni_Device.CPU_Spec.PMRangeLow
        TextBox_FLASH_EndAddress.Text = Funzioni_Device.CPU_Spec.PMRangeHigh
        Me.Left = 0
        Me.Top = 0
        Setup_ProgressBar_Form()
        ' The buffers are cleared before Initialize is called, so on first load all five reset
        ' blocks below take effect.
        DevBuff_FLASH_Memory = ""
        DevBuff_EEPROM_Memory = ""
        DevBuff_I2CFRAM_Memory = ""
        DevBuff_I2CEE_Memory = ""
        DevBuff_I2CCLOCK_Memory = ""
        MemoryControl_Form_Initialize()
    End Sub

    ''' <summary>
    ''' RetStat is -1 while the reset runs and 1 once it finishes. A tab whose buffer already holds
    ''' data keeps its current controls, so calling this again only resets the memories that are
    ''' still empty.
    ''' </summary>
    Public Sub MemoryControl_Form_Initialize()

        RetStat = -1

        If DevBuff_FLASH_Memory = "" Then
            RichTextBox_FLASH_Device.Text = ""
            Panel_FLASH_WindowOptions.Visible = False
            ' Auto range stays disabled until a read has produced data, and manual entry is
            ' selected so the start and end boxes are used.
            RadioButton_FLASH_AddessRange_Auto.Enabled = False
            RadioButton_FLASH_AddressRange_Manual.Select()
            TextBox_FLASH_StartAddress.Enabled = True
            TextBox_FLASH_EndAddress.Enabled = True
            ' Verify and Write start disabled because there is nothing read yet to compare or
            ' write back; Fill and Erase work from the typed range alone.
            Button_FLASH_RangeVerify.Enabled = False
            Button_FLASH_RangeWrite.Enabled = False
            Button_FLASH_RangeFill.Enabled = True
            Button_FLASH_RangeErase.Enabled = True
            Button_FLASH_Exit.Enabled = True
        End If

        If DevBuff_EEPROM_Memory = "" Then
            RichTextBox_EEPROM_Device.Text = ""
            Panel_EEPROM_WindowOptions.Visible = False
            RadioButton_EEPROM_AddessRange_Auto.Enabled = False
            RadioButton_EEPROM_AddressRange_Manual.Select()
            TextBox_EEPROM_StartAddress.Enabled = True
            TextBox_EEPROM_EndAddress.Enabled = True
            Button_EEPROM_RangeVerify.Enabled = False
            Button_EEPROM_RangeWrite.Enabled = False
            Button_EEPROM_RangeFill.Enabled = True
            Button_EEPROM_RangeErase.Enabled = True
            Button_EEPROM_Exit.Enabled = True
        End If

        If DevBuff_I2CFRAM_Memory = "" Then
            RichTextBox_I2CFRAM_Device.Text = ""
            Panel_I2CFRAM_WindowOptions.Visible = False
            RadioButton_I2CFRAM_AddessRange_Auto.Enabled = False
            RadioButton_I2CFRAM_AddressRange_Manual.Select()
            TextBox_I2CFRAM_StartAddress.Enabled = True
            TextBox_I2CFRAM_EndAddress.Enabled = True
            Button_I2CFRAM_RangeVerify.Enabled = False
            Button_I2CFRAM_RangeWrite.Enabled = False
            Button_I2CFRAM_RangeFill.Enabled = True
            Button_I2CFRAM_RangeErase.Enabled = True
            Button_I2CFRAM_Exit.Enabled = True
        End If

        If DevBuff_I2CEE_Memory = "" Then
            RichTextBox_I2CEE_Device.Text = ""
            Panel_I2CEE_WindowOptions.Visible = False
            RadioButton_I2CEE_AddessRange_Auto.Enabled = False
            RadioButton_I2CEE_AddressRange_Manual.Select()
            TextBox_I2CEE_StartAddress.Enabled = True
            TextBox_I2CEE_EndAddress.Enabled = True
            Button_I2CEE_RangeVerify.Enabled = False
            Button_I2CEE_RangeWrite.Enabled = False
            Button_I2CEE_RangeFill.Enabled = True
            Button_I2CEE_RangeErase.Enabled = True
            Button_I2CEE_Exit.Enabled = True
        End If

        If DevBuff_I2CCLOCK_Memory = "" Then
            ' With no clock data, the clock panel is locked and only the Setup button is shown.
            ' The F_SetupCLOCK flag is cleared to match.
            Panel_CLOCK.Enabled = False
            Button_CLOCK_Setup.Visible = True
            Button_CLOCK_Cancel.Visible = False
            Button_CLOCK_Ok.Visible = False
            Button_CLOCK_Now.Visible = False
            F_SetupCLOCK = False
        End If

        RichTextBox_DeviceInfo.Text = _MAIN_Application.DeviceInfo
        ' Each call ends with the form hidden, including the call made during Load.
        Me.Visible = False
        RetStat = 1

    End Sub

    ''' <summary>
    ''' The three I2C pages are blocked by matching their Name strings, so clicking their tabs never
    ''' opens them. Renaming a page in the designer would silently lift the block.
    ''' </summary>
    Private Sub TabControl1_MemoryControl_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1_MemoryControl.Selecting

        If e.TabPage.Name = "TabPage_I2C_Fram" Then
            e.Cancel = True
        End If

        If e.TabPage.Name = "TabPage_I2C_EEprom" Then
            e.Cancel = True
        End If

        If e.TabPage.Name = "TabPage_I2C_Clock" Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' The button is disabled during the read so it can't be clicked again. It is re-enabled on the
    ''' last line whether or not data came back.
    ''' </summary>
    Private Sub Button_FLASH_RangeRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_FLASH_RangeRead.Click
        sender.enabled = False
        ' The typed start and end text is passed as entered, together with the memory kind, a True
        ' flag and the temp file name for this memory.
        DevBuff_FLASH_Memory = ReadRangeDevMem(TextBox_FLASH_StartAddress.Text, TextBox_FLASH_EndAddress.Text, "FLASH", True, "FLASH_Temp_Block.txt")
        ' An empty result leaves the display, the window options and the Verify button as they
        ' were, even though the buffer has just been overwritten with the empty string.
        If DevBuff_FLASH_Memory <> "" Then
            RichTextBox_FLASH_Device.Text = DevBuff_FLASH_Memory
            RichTextBox_FLASH_Device.Select()
            ' In relative-address view, the displayed text is converted with RelativeMem after it
            ' is shown, and Auto range is disabled. The buffer keeps the unconverted text. In
            ' absolute view, Auto range is enabled.
            If RadioButton_FLASH_WindowRelAddress.Checked = True Then
                RichTextBox_FLASH_Device.Text = Funzioni_Device.RelativeMem(RichTextBox_FLASH_Device.Text, True)
                RadioButton_FLASH_AddessRange_Auto.Enabled = False
            Else
                RadioButton_FLASH_AddessRange_Auto.Enabled = True
            End If
            Panel_FLASH_WindowOptions.Visible = True
            Button_FLASH_RangeVerify.Enabled = True
        End If
        sender.enabled = True
    End Sub

    ''' <summary>
    ''' Same flow as the FLASH read, for EEPROM, with its own buffer, controls and temp file.
    ''' </summary>
    Private Sub Button_EEPROM_RangeRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_EEPROM_RangeRead.Click
        sender.enabled = False
        DevBuff_EEPROM_Memory = ReadRangeDevMem(TextBox_EEPROM_StartAddress.Text, TextBox_EEPROM_EndAddress.Text, "EEPROM", True, "EEPROM_Temp_Block.txt")
        If DevBuff_EEPROM_Memory <> "" Then
            RichTextBox_EEPROM_Device.Text = DevBuff_EEPROM_Memory
            RichTextBox_EEPROM_Device.Select()
            If RadioButton_EEPROM_WindowRelAddress.Checked = True Then
                RichTextBox_EEPROM_Device.Text = Funzioni_Device.RelativeMem(RichTextBox_EEPROM_Device.Text, True)
                RadioButton_EEPROM_AddessRange_Auto.Enabled = False
            Else
                RadioButton_EEPROM_AddessRange_Auto.Enabled = True
            End If
            Panel_EEPROM_WindowOptions.Visible = True
            Button_EEPROM_RangeVerify.Enabled = True
        End If
        sender.enabled = True
    End Sub

    ''' <summary>
    ''' Same flow as the FLASH read, for the I2C EEPROM tab, even though tab selection blocks that
    ''' page.
    ''' </summary>
    Private Sub Button_I2CEE_RangeRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_I2CEE_RangeRead.Click
        sender.enabled = False
        DevBuff_I2CEE_Memory = ReadRangeDevMem(TextBox_I2CEE_StartAddress.Text, TextBox_I2CEE_EndAddress.Text, "I2CEE", True, "I2CEE_Temp_Block.txt")
        If DevBuff_I2CEE_Memory <> "" Then
            RichTextBox_I2CEE_Device.Text = DevBuff_I2CEE_Memory
            RichTextBox_I2CEE_Device.Select()
            If RadioButton_I2CEE_WindowRelAddress.Checked = True Then
                RichTextBox_I2CEE_Device.Text = Funzioni_Device.RelativeMem(RichTextBox_I2CEE_Device.Text, True)
                RadioButton_I2CEE_AddessRange_Auto.Enabled = False
            Else
                RadioButton_I2CEE_AddessRange_Auto.Enabled = True
            End If
            Panel_I2CEE_WindowOptions.Visible = True
            Button_I2CEE_RangeVerify.Enabled = True
        End If
        sender.enabled = True
    End Sub

    ''' <summary>
    ''' Same flow as the FLASH read, for the I2C FRAM tab, which is also blocked by tab selection.
    ''' </summary>
    Private Sub Button_I2CFRAM_RangeRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_I2CFRAM_RangeRead.Click
        sender.enabled = False
        DevBuff_I2CFRAM_Memory = ReadRangeDevMem(TextBox_I2CFRAM_StartAddress.Text, TextBox_I2CFRAM_EndAddress.Text, "I2CFRAM", True, "I2CFRAM_Temp_Block.txt")
        If DevBuff_I2CFRAM_Memory <> "" Then
            RichTextBox_I2CFRAM_Device.Text = DevBuff_I2CFRAM_Memory
            RichTextBox_I2CFRAM_Device.Select()
            If RadioButton_I2CFRAM_WindowRelAddress.Checked = True Then
                RichTextBox_I2CFRAM_Device.Text = Funzioni_Device.RelativeMem(RichTextBox_I2CFRAM_Device.Text, True)
                RadioButton_I2CFRAM_AddessRange_Auto.Enabled = False
            Else
                RadioButton_I2CFRAM_AddessRange_Auto.Enabled = True
            End If
            Panel_I2CFRAM_WindowOptions.Visible = True
            Button_I2CFRAM_RangeVerify.Enabled = True
        End If
        sender.enabled = True
    End Sub

    Private Sub Button_FLASH_RangeVerify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_FLASH_RangeVerify.Click
        Dim RetStr As String
        sender.enabled = False
        ' The comparison uses the text currently shown, which may have been converted to relative
        ' addresses, so the absolute-view flag is passed along to say which form it is in.
        RetStr = VerifyRangeDevMem(TextBox_FLASH_StartAddress.Text, TextBox_FLASH_EndAddress.Text, "FLASH", RichTextBox_FLASH_Device.Text, RadioButton_FLASH_WindowAbsAddress.Checked, True)
        ' An empty return shows no message. "OK" is reported as success, and any other text is
        ' shown as a critical error message.
        If RetStr <> "" Then
            If RetStr = "OK" Then
                MsgBox("Verified OK !")
            Else
                MsgBox(RetStr, MsgBoxStyle.Critical)
            End If
        End If
        sender.enabled = True
    End Sub

End Class
