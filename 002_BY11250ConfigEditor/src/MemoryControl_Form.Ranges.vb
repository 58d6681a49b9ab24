' Click handlers for the range actions verify, erase, fill and write, repeated for four memory
' kinds: FLASH, EEPROM, I2CEE and I2CFRAM. Each handler reads the start and end address text boxes
' on its own tab. It passes them, together with the device text box and the absolute/relative
' window choice where it needs them, to a matching range routine, then acts on the string that
' routine returns. Erase and fill store that string as the device buffer, show it in the device
' box, convert it to relative addresses when that window mode is chosen, and then reveal the
' window options and the verify button. Every action button disables itself before its routine
' runs; the write handlers re-enable it only when the Auto address-range option is checked.
Partial Public Class MemoryControl_Form
    Inherits Form

    ''' <summary>
    ''' Verifies the EEPROM range against the current device box text and passes the absolute-window
    ''' radio state as the addressing mode. The returned string decides the feedback. An empty
    ''' string shows nothing, "OK" shows a success box, and any other text is shown as an error.
    ''' </summary>
    Private Sub Button_EEPROM_RangeVerify_Click(sender As Object, e As EventArgs) Handles Button_EEPROM_RangeVerify.Click

        ' Disabilita il bottone
        sender.enabled = False

        ' Esegui la verifica
        Dim err_msg As String = VerifyRangeDevMem(TextBox_EEPROM_StartAddress.Text, TextBox_EEPROM_EndAddress.Text, "EEPROM", RichTextBox_EEPROM_Device.Text, RadioButton_EEPROM_WindowAbsAddress.Checked, True)

        ' An empty result gives no message at all; control goes straight to re-enabling the
        ' button.
        If err_msg <> "" Then

            ' The exact literal "OK" is the only success marker; any other non-empty text is
            ' treated as an error description.
            If err_msg = "OK" Then

                MsgBox("Verified OK !")

            Else

                ' The error text is shown exactly as VerifyRangeDevMem returned it, so the wording
                ' comes from that routine and not from this form.
                MsgBox(err_msg, MsgBoxStyle.Critical)

            End If

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' Same verify flow as the EEPROM handler, but it uses the I2CEE controls and passes the
    ''' "I2CEE" tag so the shared VerifyRangeDevMem routine acts on this memory kind.
    ''' </summary>
    Private Sub Button_I2CEE_RangeVerify_Click(sender As Object, e As EventArgs) Handles Button_I2CEE_RangeVerify.Click

        ' Disabilita il bottone
        sender.enabled = False

        ' Esegui la verifica
        Dim err_msg As String = VerifyRangeDevMem(TextBox_I2CEE_StartAddress.Text, TextBox_I2CEE_EndAddress.Text, "I2CEE", RichTextBox_I2CEE_Device.Text, RadioButton_I2CEE_WindowAbsAddress.Checked, True)

        ' An empty result shows no box; only "OK" counts as success.
        If err_msg <> "" Then

            If err_msg = "OK" Then

                MsgBox("Verified OK !")

            Else

                ' Any non-empty result other than "OK" is shown with the Critical style.
                MsgBox(err_msg, MsgBoxStyle.Critical)

            End If

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' Same verify flow again for the I2CFRAM tab, passing the "I2CFRAM" tag and the I2CFRAM device
    ''' text.
    ''' </summary>
    Private Sub Button_I2CFRAM_RangeVerify_Click(sender As Object, e As EventArgs) Handles Button_I2CFRAM_RangeVerify.Click

        ' Disabilita il bottone
        sender.enabled = False

        ' Esegui la verifica
        Dim err_msg As String = VerifyRangeDevMem(TextBox_I2CFRAM_StartAddress.Text, TextBox_I2CFRAM_EndAddress.Text, "I2CFRAM", RichTextBox_I2CFRAM_Device.Text, RadioButton_I2CFRAM_WindowAbsAddress.Checked, True)

        ' Empty result means no message, as in the other verify handlers.
        If err_msg <> "" Then

            If err_msg = "OK" Then

                MsgBox("Verified OK !")

            Else

                ' The failure text is passed through unchanged.
                MsgBox(err_msg, MsgBoxStyle.Critical)

            End If

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then erases the FLASH range through EraseRange_FLASH_Mem and keeps
    ''' the returned text as the new FLASH device buffer, which then refreshes the device view.
    ''' </summary>
    Private Sub Button_FLASH_RangeErase_Click(sender As Object, e As EventArgs) Handles Button_FLASH_RangeErase.Click

        ' Disabilita il bottone
        sender.enabled = False

        ' The addresses in the prompt are echoed exactly as typed, before any parsing. A YesNo box
        ' returns either Yes or No, so only No cancels; the button is re-enabled before the early
        ' exit, so a cancelled erase still leaves it usable.
        If MsgBox("Erasing FLASH Memory from <" & TextBox_FLASH_StartAddress.Text & "> to <" & TextBox_FLASH_EndAddress.Text & ">." & vbNewLine & "Are you sure you want to continue ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then

            ' Riabilita il bottone
            sender.enabled = True

            ' Torna al chiamante
            Exit Sub

        End If

        ' The buffer takes whatever the routine returns, including an empty string, before the
        ' check below.
        M_Modo_Configuratore.DevBuff_FLASH_Memory = EraseRange_FLASH_Mem(TextBox_FLASH_StartAddress.Text, TextBox_FLASH_EndAddress.Text, True, True)

        ' An empty result leaves the device box, the options panel and the verify button as they
        ' were, even though the buffer has already been set to empty.
        If M_Modo_Configuratore.DevBuff_FLASH_Memory <> "" Then

            ' The device box is loaded from the buffer first, so RelativeMem below converts this
            ' freshly returned text and not older box content.
            RichTextBox_FLASH_Device.Text = CStr(M_Modo_Configuratore.DevBuff_FLASH_Memory)
            ' Select moves focus to the device box after its text is replaced.
            RichTextBox_FLASH_Device.Select()
            ' In relative-window mode the loaded text is replaced by the result of RelativeMem and
            ' the Auto address-range option is made unavailable. In absolute mode that option is
            ' made available again. The write handlers read this option.
            If RadioButton_FLASH_WindowRelAddress.Checked = True Then
                RichTextBox_FLASH_Device.Text = RelativeMem(RichTextBox_FLASH_Device.Text, True)
                RadioButton_FLASH_AddessRange_Auto.Enabled = False
            Else
                RadioButton_FLASH_AddessRange_Auto.Enabled = True
            End If
            ' The window options and the verify button are revealed only after a non-empty result,
            ' so they always follow a refreshed device view.
            Panel_FLASH_WindowOptions.Visible = True
            Button_FLASH_RangeVerify.Enabled = True

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' EEPROM version of the erase flow: confirm, erase through EraseRange_EEPROM_Mem, store into
    ''' the EEPROM buffer and refresh the view.
    ''' </summary>
    Private Sub Button_EEPROM_RangeErase_Click(sender As Object, e As EventArgs) Handles Button_EEPROM_RangeErase.Click

        ' Disabilita il bottone
        sender.enabled = False

        ' Answering No re-enables the button and leaves the buffer and the view untouched.
        If MsgBox("Erasing EEPROM Memory from <" & TextBox_EEPROM_StartAddress.Text & "> to <" & TextBox_EEPROM_EndAddress.Text & ">." & vbNewLine & "Are you sure you want to continue ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then

            ' Riabilita il bottone
            sender.enabled = True

            ' Torna al chiamante
            Exit Sub

        End If

        M_Modo_Configuratore.DevBuff_EEPROM_Memory = EraseRange_EEPROM_Mem(TextBox_EEPROM_StartAddress.Text, TextBox_EEPROM_EndAddress.Text, True, True)

        ' The view is refreshed only when the routine returned text.
        If M_Modo_Configuratore.DevBuff_EEPROM_Memory <> "" Then

            RichTextBox_EEPROM_Device.Text = CStr(M_Modo_Configuratore.DevBuff_EEPROM_Memory)
            RichTextBox_EEPROM_Device.Select()
            ' The relative/absolute choice toggles the Auto option here in the same way as in the
            ' FLASH erase handler.
            If RadioButton_EEPROM_WindowRelAddress.Checked = True Then
                RichTextBox_EEPROM_Device.Text = RelativeMem(RichTextBox_EEPROM_Device.Text, True)
                RadioButton_EEPROM_AddessRange_Auto.Enabled = False
            Else
                RadioButton_EEPROM_AddessRange_Auto.Enabled = True
            End If
            Panel_EEPROM_WindowOptions.Visible = True
            Button_EEPROM_RangeVerify.Enabled = True

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' I2CEE version of the erase flow. The result goes into DevBuff_I2CEE_Memory and the I2CEE
    ''' device box.
    ''' </summary>
    Private Sub Button_I2CEE_RangeErase_Click(sender As Object, e As EventArgs) Handles Button_I2CEE_RangeErase.Click

        ' Disabilita il bottone
        sender.enabled = False

        If MsgBox("Erasing I2C EEprom Memory from <" & TextBox_I2CEE_StartAddress.Text & "> to <" & TextBox_I2CEE_EndAddress.Text & ">." & vbNewLine & "Are you sure you want to continue ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then

            ' Riabilita il bottone
            sender.enabled = True

            ' Torna al chiamante
            Exit Sub

        End If

        DevBuff_I2CEE_Memory = EraseRange_I2CEE_Mem(TextBox_I2CEE_StartAddress.Text, TextBox_I2CEE_EndAddress.Text, True, True)

        ' An empty return leaves the I2CEE view unchanged.
        If DevBuff_I2CEE_Memory <> "" Then

            RichTextBox_I2CEE_Device.Text = CStr(DevBuff_I2CEE_Memory)
            RichTextBox_I2CEE_Device.Select()
            ' Relative mode converts the text and disables the Auto option; absolute mode enables
            ' it.
            If RadioButton_I2CEE_WindowRelAddress.Checked = True Then
                RichTextBox_I2CEE_Device.Text = RelativeMem(RichTextBox_I2CEE_Device.Text, True)
                RadioButton_I2CEE_AddessRange_Auto.Enabled = False
            Else
                RadioButton_I2CEE_AddessRange_Auto.Enabled = True
            End If
            Panel_I2CEE_WindowOptions.Visible = True
            Button_I2CEE_RangeVerify.Enabled = True

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' I2CFRAM version of the erase flow, using EraseRange_I2CFRAM_Mem and the I2CFRAM controls.
    ''' </summary>
    Private Sub Button_I2CFRAM_RangeErase_Click(sender As Object, e As EventArgs) Handles Button_I2CFRAM_RangeErase.Click

        ' Disabilita il bottone
        sender.enabled = False

        If MsgBox("Erasing I2C Fram Memory from <" & TextBox_I2CFRAM_StartAddress.Text & "> to <" & TextBox_I2CFRAM_EndAddress.Text & ">." & vbNewLine & "Are you sure you want to continue ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then

            ' Riabilita il bottone
            sender.enabled = True

            ' Torna al chiamante
            Exit Sub

        End If

        DevBuff_I2CFRAM_Memory = EraseRange_I2CFRAM_Mem(TextBox_I2CFRAM_StartAddress.Text, TextBox_I2CFRAM_EndAddress.Text, True, True)

        ' Refresh only on a non-empty result, as in the other erase handlers.
        If DevBuff_I2CFRAM_Memory <> "" Then

            RichTextBox_I2CFRAM_Device.Text = CStr(DevBuff_I2CFRAM_Memory)
            RichTextBox_I2CFRAM_Device.Select()
            If RadioButton_I2CFRAM_WindowRelAddress.Checked = True Then
                RichTextBox_I2CFRAM_Device.Text = RelativeMem(RichTextBox_I2CFRAM_Device.Text, True)
                RadioButton_I2CFRAM_AddessRange_Auto.Enabled = False
            Else
                RadioButton_I2CFRAM_AddessRange_Auto.Enabled = True
            End If
            ' Verify becomes clickable once an erase has produced a buffer.
            Panel_I2CFRAM_WindowOptions.Visible = True
            Button_I2CFRAM_RangeVerify.Enabled = True

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' Fills the FLASH range with the value in the fill box after confirmation, then refreshes the
    ''' view exactly as erase does.
    ''' </summary>
    Private Sub Button_FLASH_RangeFill_Click(sender As Object, e As EventArgs) Handles Button_FLASH_RangeFill.Click

        ' Disabilita il bottone
        sender.enabled = False

        ' With an empty fill value nothing runs and no message appears; the handler simply
        ' re-enables the button below.
        If TextBox_FLASH_FillValue.Text <> "" Then

            ' The fill value shown in the prompt is the raw text-box content.
            If MsgBox("Filling Memory from <" & TextBox_FLASH_StartAddress.Text & "> to <" & TextBox_FLASH_EndAddress.Text & "> with <" & TextBox_FLASH_FillValue.Text & ">." & vbNewLine & "Are you sure you want to continue ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then

                ' Riabilita il bottone
                sender.enabled = True

                ' Torna al chiamante
                Exit Sub

            End If

            ' The fill value is passed as text; this handler does no parsing of its own.
            M_Modo_Configuratore.DevBuff_FLASH_Memory = FillRange_FLASH_Mem(TextBox_FLASH_StartAddress.Text, TextBox_FLASH_EndAddress.Text, TextBox_FLASH_FillValue.Text, True, True)

            ' An empty return skips the refresh, but the buffer has already been replaced.
            If M_Modo_Configuratore.DevBuff_FLASH_Memory <> "" Then

                RichTextBox_FLASH_Device.Text = CStr(M_Modo_Configuratore.DevBuff_FLASH_Memory)
                RichTextBox_FLASH_Device.Select()
                ' Relative mode converts the displayed text and disables the Auto option, as in
                ' erase.
                If RadioButton_FLASH_WindowRelAddress.Checked = True Then
                    RichTextBox_FLASH_Device.Text = RelativeMem(RichTextBox_FLASH_Device.Text, True)
                    RadioButton_FLASH_AddessRange_Auto.Enabled = False
                Else
                    RadioButton_FLASH_AddessRange_Auto.Enabled = True
                End If
                Panel_FLASH_WindowOptions.Visible = True
                Button_FLASH_RangeVerify.Enabled = True

            End If

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' EEPROM fill: the same guard, confirmation and refresh sequence, using FillRange_EEPROM_Mem.
    ''' </summary>
    Private Sub Button_EEPROM_RangeFill_Click(sender As Object, e As EventArgs) Handles Button_EEPROM_RangeFill.Click

        ' Disabilita il bottone
        sender.enabled = False

        ' A blank fill value makes the click do nothing except re-enable the button.
        If TextBox_EEPROM_FillValue.Text <> "" Then

            If MsgBox("Filling EEPROM Memory from <" & TextBox_EEPROM_StartAddress.Text & "> to <" & TextBox_EEPROM_EndAddress.Text & "> with <" & TextBox_EEPROM_FillValue.Text & ">." & vbNewLine & "Are you sure you want to continue ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then

                ' Riabilita il bottone
                sender.enabled = True

                ' Torna al chiamante
                Exit Sub

            End If

            M_Modo_Configuratore.DevBuff_EEPROM_Memory = FillRange_EEPROM_Mem(TextBox_EEPROM_StartAddress.Text, TextBox_EEPROM_EndAddress.Text, TextBox_EEPROM_FillValue.Text, True, True)

            ' Refresh only when the routine returned text.
            If M_Modo_Configuratore.DevBuff_EEPROM_Memory <> "" Then

                RichTextBox_EEPROM_Device.Text = CStr(M_Modo_Configuratore.DevBuff_EEPROM_Memory)
                RichTextBox_EEPROM_Device.Select()
                If RadioButton_EEPROM_WindowRelAddress.Checked = True Then
                    RichTextBox_EEPROM_Device.Text = RelativeMem(RichTextBox_EEPROM_Device.Text, True)
                    RadioButton_EEPROM_AddessRange_Auto.Enabled = False
                Else
                    RadioButton_EEPROM_AddessRange_Auto.Enabled = True
                End If
                Panel_EEPROM_WindowOptions.Visible = True
                Button_EEPROM_RangeVerify.Enabled = True

            End If

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' I2CEE fill, using FillRange_I2CEE_Mem and the I2CEE controls.
    ''' </summary>
    Private Sub Button_I2CEE_RangeFill_Click(sender As Object, e As EventArgs) Handles Button_I2CEE_RangeFill.Click

        ' Disabilita il bottone
        sender.enabled = False

        ' A blank fill value skips the prompt and the fill entirely.
        If TextBox_I2CEE_FillValue.Text <> "" Then

            If MsgBox("Filling I2C EEprom Memory from <" & TextBox_I2CEE_StartAddress.Text & "> to <" & TextBox_I2CEE_EndAddress.Text & "> with <" & TextBox_I2CEE_FillValue.Text & ">." & vbNewLine & "Are you sure you want to continue ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then

                ' Riabilita il bottone
                sender.enabled = True

                ' Torna al chiamante
                Exit Sub

            End If

            DevBuff_I2CEE_Memory = FillRange_I2CEE_Mem(TextBox_I2CEE_StartAddress.Text, TextBox_I2CEE_EndAddress.Text, TextBox_I2CEE_FillValue.Text, True, True)

            ' A non-empty result is shown directly; here it is assigned without a CStr call.
            If DevBuff_I2CEE_Memory <> "" Then

                RichTextBox_I2CEE_Device.Text = DevBuff_I2CEE_Memory
                RichTextBox_I2CEE_Device.Select()
                If RadioButton_I2CEE_WindowRelAddress.Checked = True Then
                    RichTextBox_I2CEE_Device.Text = RelativeMem(RichTextBox_I2CEE_Device.Text, True)
                    RadioButton_I2CEE_AddessRange_Auto.Enabled = False
                Else
                    RadioButton_I2CEE_AddessRange_Auto.Enabled = True
                End If
                Panel_I2CEE_WindowOptions.Visible = True
                Button_I2CEE_RangeVerify.Enabled = True

            End If

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' I2CFRAM fill, using FillRange_I2CFRAM_Mem and the I2CFRAM controls.
    ''' </summary>
    Private Sub Button_I2CFRAM_RangeFill_Click(sender As Object, e As EventArgs) Handles Button_I2CFRAM_RangeFill.Click

        ' Disabilita il bottone
        sender.enabled = False

        ' A blank fill value skips everything but re-enabling the button.
        If TextBox_I2CFRAM_FillValue.Text <> "" Then

            If MsgBox("Filling I2C Fram Memory from <" & TextBox_I2CFRAM_StartAddress.Text & "> to <" & TextBox_I2CFRAM_EndAddress.Text & "> with <" & TextBox_I2CFRAM_FillValue.Text & ">." & vbNewLine & "Are you sure you want to continue ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then

                ' Riabilita il bottone
                sender.enabled = True

                ' Torna al chiamante
                Exit Sub

            End If

            DevBuff_I2CFRAM_Memory = FillRange_I2CFRAM_Mem(TextBox_I2CFRAM_StartAddress.Text, TextBox_I2CFRAM_EndAddress.Text, TextBox_I2CFRAM_FillValue.Text, True, True)

            ' The view, the options panel and verify change only on a non-empty result.
            If DevBuff_I2CFRAM_Memory <> "" Then

                RichTextBox_I2CFRAM_Device.Text = CStr(DevBuff_I2CFRAM_Memory)
                RichTextBox_I2CFRAM_Device.Select()
                If RadioButton_I2CFRAM_WindowRelAddress.Checked = True Then
                    RichTextBox_I2CFRAM_Device.Text = RelativeMem(RichTextBox_I2CFRAM_Device.Text, True)
                    RadioButton_I2CFRAM_AddessRange_Auto.Enabled = False
                Else
                    RadioButton_I2CFRAM_AddessRange_Auto.Enabled = True
                End If
                Panel_I2CFRAM_WindowOptions.Visible = True
                Button_I2CFRAM_RangeVerify.Enabled = True

            End If

        End If

        ' Riabilita il bottone
        sender.enabled = True

    End Sub

    ''' <summary>
    ''' Writes the current FLASH device box text over the range and passes whether the
    ''' absolute-window radio is checked. The returned text replaces the buffer, but this handler
    ''' does not reload the device box.
    ''' </summary>
    Private Sub Button_FLASH_RangeWrite_Click(sender As Object, e As EventArgs) Handles Button_FLASH_RangeWrite.Click

        ' Disabilita il bottone
        sender.enabled = False

        M_Modo_Configuratore.DevBuff_FLASH_Memory = WriteRange_FLASH_Mem(TextBox_FLASH_StartAddress.Text, TextBox_FLASH_EndAddress.Text, RichTextBox_FLASH_Device.Text, RadioButton_FLASH_WindowAbsAddress.Checked, True, True)

        ' The button is re-enabled only when Auto address-range is checked; otherwise it is still
        ' disabled when this handler returns. Erase and fill make the Auto option unavailable in
        ' relative-window mode.
        If RadioButton_FLASH_AddessRange_Auto.Checked Then

            ' Riabilita il bottone
            sender.enabled = True

        End If

    End Sub

    ''' <summary>
    ''' EEPROM write: the device box text goes to WriteRange_EEPROM_Mem and the result replaces the
    ''' EEPROM buffer.
    ''' </summary>
    Private Sub Button_EEPROM_RangeWrite_Click(sender As Object, e As EventArgs) Handles Button_EEPROM_RangeWrite.Click

        ' Disabilita il bottone
        sender.enabled = False

        M_Modo_Configuratore.DevBuff_EEPROM_Memory = WriteRange_EEPROM_Mem(TextBox_EEPROM_StartAddress.Text, TextBox_EEPROM_EndAddress.Text, RichTextBox_EEPROM_Device.Text, RadioButton_EEPROM_WindowAbsAddress.Checked, True, True)

        ' Re-enabling depends on the Auto option, as in the FLASH write.
        If RadioButton_EEPROM_AddessRange_Auto.Checked Then

            ' Riabilita il bottone
            sender.enabled = True

        End If

    End Sub

    ''' <summary>
    ''' I2CEE write; the result is stored into the qualified M_Modo_Configuratore buffer.
    ''' </summary>
    Private Sub Button_I2CEE_RangeWrite_Click(sender As Object, e As EventArgs) Handles Button_I2CEE_RangeWrite.Click

        ' Disabilita il bottone
        sender.enabled = False

        M_Modo_Configuratore.DevBuff_I2CEE_Memory = WriteRange_I2CEE_Mem(TextBox_I2CEE_StartAddress.Text, TextBox_I2CEE_EndAddress.Text, RichTextBox_I2CEE_Device.Text, RadioButton_I2CEE_WindowAbsAddress.Checked, True, True)

        ' The button stays disabled unless Auto address-range is checked.
        If RadioButton_I2CEE_AddessRange_Auto.Checked Then

            ' Riabilita il bottone
            sender.enabled = True

        End If

    End Sub

    ''' <summary>
    ''' I2CFRAM write, following the same store-then-conditional-re-enable pattern.
    ''' </summary>
    Private Sub Button_I2CFRAM_RangeWrite_Click(sender As Object, e As EventArgs) Handles Button_I2CFRAM_RangeWrite.Click

        ' Disabilita il bottone
        sender.enabled = False

        M_Modo_Configuratore.DevBuff_I2CFRAM_Memory = WriteRange_I2CFRAM_Mem(TextBox_I2CFRAM_StartAddress.Text, TextBox_I2CFRAM_EndAddress.Text, RichTextBox_I2CFRAM_Device.Text, RadioButton_I2CFRAM_WindowAbsAddress.Checked, True, True)

        ' As with the other write buttons, only Auto mode re-enables this one.
        If RadioButton_I2CFRAM_AddessRange_Auto.Checked Then

            ' Riabilita il bottone
            sender.enabled = True

        End If

    End Sub

    ''' <summary>
    ''' All four Exit buttons call the same ExitDevice routine, so exit behaviour is the same on
    ''' every tab.
    ''' </summary>
    Private Sub Button_FLASH_Exit_Click(sender As Object, e As EventArgs) Handles Button_FLASH_Exit.Click

        ExitDevice()

    End Sub

    ''' <summary>
    ''' Same shared exit path, from the EEPROM tab.
    ''' </summary>
    Private Sub Button_EEPROM_Exit_Click(sender As Object, e As EventArgs) Handles Button_EEPROM_Exit.Click

        ExitDevice()

    End Sub

    ''' <summary>
    ''' Same shared exit path, from the I2CEE tab.
    ''' </summary>
    Private Sub Button_I2CEE_Exit_Click(sender As Object, e As EventArgs) Handles Button_I2CEE_Exit.Click

        ExitDevice()

    End Sub

    ''' <summary>
    ''' Same shared exit path, from the I2CFRAM tab.
    ''' </summary>
    Private Sub Button_I2CFRAM_Exit_Click(sender As Object, e As EventArgs) Handles Button_I2CFRAM_Exit.Click

        ExitDevice()

    End Sub

End Class
