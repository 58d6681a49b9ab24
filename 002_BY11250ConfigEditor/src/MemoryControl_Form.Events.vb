' Handles the input events of a memory editor form with four sections: FLASH, EEPROM, I2C-EEPROM
' and I2C-FRAM. Each section has similar address boxes, fill-value boxes, full-range buttons and a
' pair of text windows. Typed characters pass through ImmissioneTesto_Hex, fill values are
' left-padded to two characters, and full-range buttons copy bounds from CPU_Spec, I2CEEprom_Spec
' or I2CFram_Spec into the enabled address boxes. Loading copies the input/output window into the
' section's DevBuff_*_Memory field, classifies it by the length of its first token, may rewrite it
' with RelativeMem or AbsoluteMem, and shows it in the device window; ToOut copies the device
' window back. Secondary-format loading reads whatever addresses an earlier primary load or
' full-range click left in the boxes, so those boxes act as shared state between handlers.
Partial Public Class MemoryControl_Form
    Inherits System.Windows.Forms.Form

#Region "Events"


    '########################## FLASH TEXTBOXES / BUTTONS ##########################


    Private Sub TextBox_FLASH_StartAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_FLASH_StartAddress.TextChanged

        ' The check runs only when both PM bounds are set; VB's And evaluates both operands, but
        ' here each operand is only a Nothing test, so no conversion happens while a bound is
        ' missing.
        If ((Not CPU_Spec.PMRangeLow Is Nothing) And (Not CPU_Spec.PMRangeHigh Is Nothing)) Then

            Dim entry As UInt32

            ' An empty box is skipped because "&H" alone is not a number CUInt can convert.
            If (sender.text <> "") Then

                ' Prefixing "&H" makes CUInt read the text as hexadecimal, e.g. "1A0" gives 416;
                ' text with non-hex characters raises an exception here.
                entry = CUInt("&H" & sender.text)
                ' The test is inclusive at both ends: with bounds "0" and "FF", the entries "0"
                ' and "FF" are inside while "100" is outside.
                If ((entry >= CUInt("&H" & CPU_Spec.PMRangeLow)) And (entry <= CUInt("&H" & CPU_Spec.PMRangeHigh))) Then
                    'entro nel range
                Else

                    'esco dal range

                End If

            End If


        End If
    End Sub


    ''' <summary>
    ''' KeyChar is replaced by whatever ImmissioneTesto_Hex returns for the typed character, so that
    ''' helper alone decides what reaches this box.
    ''' </summary>
    Private Sub TextBox_FLASH_EndAddress_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_FLASH_EndAddress.KeyPress
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub



    '########################## EEPROM TEXTBOXES / BUTTONS ##########################


    Private Sub TextBox_EEPROM_StartAddress_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_EEPROM_StartAddress.KeyPress
        ' Same key filtering as the FLASH end box, applied to the EEPROM start address.
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub


    ''' <summary>
    ''' Same range check as the FLASH start box, but against the DM bounds of CPU_Spec; it also runs
    ''' when a full-range click or a load writes this box.
    ''' </summary>
    Private Sub TextBox_EEPROM_StartAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_EEPROM_StartAddress.TextChanged

        If ((Not CPU_Spec.DMRangeLow Is Nothing) And (Not CPU_Spec.DMRangeHigh Is Nothing)) Then

            Dim entry As UInt32

            If (sender.text <> "") Then

                entry = CUInt("&H" & sender.text)
                If ((entry >= CUInt("&H" & CPU_Spec.DMRangeLow)) And (entry <= CUInt("&H" & CPU_Spec.DMRangeHigh))) Then
                    'entro nel range
                Else

                    'esco dal range

                End If

            End If


        End If
    End Sub


    Private Sub TextBox_EEPROM_EndAddress_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_EEPROM_EndAddress.KeyPress
        ' Key filtering for the EEPROM end address through ImmissioneTesto_Hex.
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub


    '########################## I2C-EEPROM TEXTBOXES / BUTTONS ##########################


    Private Sub TextBox_I2CEE_StartAddress_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_I2CEE_StartAddress.KeyPress
        ' Key filtering for the I2C-EEPROM start address through ImmissioneTesto_Hex.
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Same range check pattern, using the full range of I2CEEprom_Spec instead of CPU_Spec.
    ''' </summary>
    Private Sub TextBox_I2CEE_StartAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_I2CEE_StartAddress.TextChanged

        If ((Not I2CEEprom_Spec.FullRangeLow Is Nothing) And (Not I2CEEprom_Spec.FullRangeHigh Is Nothing)) Then

            Dim entry As UInt32

            If (sender.text <> "") Then

                entry = CUInt("&H" & sender.text)
                If ((entry >= CUInt("&H" & I2CEEprom_Spec.FullRangeLow)) And (entry <= CUInt("&H" & I2CEEprom_Spec.FullRangeHigh))) Then
                    'entro nel range
                Else

                    'esco dal range

                End If

            End If


        End If


    End Sub


    Private Sub TextBox_I2CEE_EndAddress_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_I2CEE_EndAddress.KeyPress
        ' Key filtering for the I2C-EEPROM end address.
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub


    '########################## I2C-FRAM TEXTBOXES / BUTTONS ##########################


    Private Sub TextBox_I2CFRAM_StartAddress_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_I2CFRAM_StartAddress.KeyPress
        ' Key filtering for the I2C-FRAM start address.
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub


    ''' <summary>
    ''' Same range check pattern, using the full range of I2CFram_Spec.
    ''' </summary>
    Private Sub TextBox_I2CFRAM_StartAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_I2CFRAM_StartAddress.TextChanged

        If ((Not I2CFram_Spec.FullRangeLow Is Nothing) And (Not I2CFram_Spec.FullRangeHigh Is Nothing)) Then

            Dim entry As UInt32

            If (sender.text <> "") Then

                entry = CUInt("&H" & sender.text)
                If ((entry >= CUInt("&H" & I2CFram_Spec.FullRangeLow)) And (entry <= CUInt("&H" & I2CFram_Spec.FullRangeHigh))) Then
                    'entro nel range
                Else

                    'esco dal range

                End If

            End If


        End If


    End Sub


    Private Sub TextBox_I2CFRAM_EndAddress_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_I2CFRAM_EndAddress.KeyPress
        ' Key filtering for the I2C-FRAM end address.
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub


    '########################## FILL TEXTBOXES ##########################


    Private Sub TextBox_FLASH_FillValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_FLASH_FillValue.KeyPress
        ' Fill values go through the same key filter as the address boxes.
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub


    ''' <summary>
    ''' Runs after the box loses focus and passes validation; zeros are prepended until the text has
    ''' at least two characters, so "" becomes "00", "7" becomes "07", and "1F" or longer text stays
    ''' unchanged.
    ''' </summary>
    Private Sub TextBox_FLASH_FillValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_FLASH_FillValue.Validated
        'aggiunta automatica dello 0 iniziale

        While (Len(sender.text) < 2)

            ' Each pass lengthens the text by one character, which is what ends the loop.
            sender.text = "0" & sender.text

        End While
    End Sub


    Private Sub TextBox_EEPROM_FillValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_EEPROM_FillValue.KeyPress
        ' Same key filtering for the EEPROM fill value.
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub


    ''' <summary>
    ''' Same two-character left padding as the FLASH fill value.
    ''' </summary>
    Private Sub TextBox_EEPROM_FillValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_EEPROM_FillValue.Validated
        'aggiunta automatica dello 0 iniziale

        While (Len(sender.text) < 2)

            sender.text = "0" & sender.text

        End While
    End Sub


    Private Sub TextBox_I2CEE_FillValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_I2CEE_FillValue.KeyPress
        ' Same key filtering for the I2C-EEPROM fill value.
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub


    ''' <summary>
    ''' Same two-character left padding, e.g. "A" becomes "0A".
    ''' </summary>
    Private Sub TextBox_I2CEE_FillValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_I2CEE_FillValue.Validated
        'aggiunta automatica dello 0 iniziale

        While (Len(sender.text) < 2)

            sender.text = "0" & sender.text

        End While
    End Sub


    Private Sub TextBox_I2CFRAM_FillValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_I2CFRAM_FillValue.KeyPress
        ' Same key filtering for the I2C-FRAM fill value.
        e.KeyChar = ImmissioneTesto_Hex(e.KeyChar)
    End Sub


    ''' <summary>
    ''' Same two-character left padding as the other fill boxes.
    ''' </summary>
    Private Sub TextBox_I2CFRAM_FillValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_I2CFRAM_FillValue.Validated
        'aggiunta automatica dello 0 iniziale

        While (Len(sender.text) < 2)

            sender.text = "0" & sender.text

        End While
    End Sub


    '########################## FLASH BUTTONS ##########################

    Private Sub Button_FLASH_PMFullRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FLASH_PMFullRange.Click

        ' Disabled boxes keep their value; writing the start box also fires its TextChanged range
        ' check.
        If TextBox_FLASH_StartAddress.Enabled Then TextBox_FLASH_StartAddress.Text = CPU_Spec.PMRangeLow
        If TextBox_FLASH_EndAddress.Enabled Then TextBox_FLASH_EndAddress.Text = CPU_Spec.PMRangeHigh

    End Sub

    '########################## EEPROM TEXTBOXES / BUTTONS ##########################

    Private Sub Button_EEPROM_DMFullRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_EEPROM_DMFullRange.Click

        ' DM bounds go to the EEPROM boxes, and only to those that are enabled.
        If TextBox_EEPROM_StartAddress.Enabled Then TextBox_EEPROM_StartAddress.Text = CPU_Spec.DMRangeLow
        If TextBox_EEPROM_EndAddress.Enabled Then TextBox_EEPROM_EndAddress.Text = CPU_Spec.DMRangeHigh

    End Sub

    '########################## I2C-EEPROM TEXTBOXES / BUTTONS ##########################

    Private Sub Button_I2CEE_FullRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_I2CEE_FullRange.Click

        ' The full range of I2CEEprom_Spec goes to the enabled I2C-EEPROM boxes.
        If TextBox_I2CEE_StartAddress.Enabled Then TextBox_I2CEE_StartAddress.Text = I2CEEprom_Spec.FullRangeLow
        If TextBox_I2CEE_EndAddress.Enabled Then TextBox_I2CEE_EndAddress.Text = I2CEEprom_Spec.FullRangeHigh

    End Sub

    '########################## I2C-FRAM TEXTBOXES / BUTTONS ##########################

    Private Sub Button_I2CFRAM_FullRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_I2CFRAM_FullRange.Click

        ' The full range of I2CFram_Spec goes to the enabled I2C-FRAM boxes.
        If TextBox_I2CFRAM_StartAddress.Enabled Then TextBox_I2CFRAM_StartAddress.Text = I2CFram_Spec.FullRangeLow
        If TextBox_I2CFRAM_EndAddress.Enabled Then TextBox_I2CFRAM_EndAddress.Text = I2CFram_Spec.FullRangeHigh

    End Sub

    '########################## FLASH BUTTONS ##########################

    Private Sub Button_FLASH_UMFullRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FLASH_UMFullRange.Click

        ' The UM bounds go into the same FLASH boxes used for PM, so the last full-range button
        ' clicked decides which region those boxes describe.
        If TextBox_FLASH_StartAddress.Enabled Then TextBox_FLASH_StartAddress.Text = CPU_Spec.UMRangeLow
        If TextBox_FLASH_EndAddress.Enabled Then TextBox_FLASH_EndAddress.Text = CPU_Spec.UMRangeHigh

    End Sub

    Private Sub Button_FLASH_CFFullRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FLASH_CFFullRange.Click

        ' The CF bounds share the FLASH boxes in the same way.
        If TextBox_FLASH_StartAddress.Enabled Then TextBox_FLASH_StartAddress.Text = CPU_Spec.CFRangeLow
        If TextBox_FLASH_EndAddress.Enabled Then TextBox_FLASH_EndAddress.Text = CPU_Spec.CFRangeHigh

    End Sub

    Private Sub Button_FLASH_ToOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FLASH_ToOut.Click

        ' An empty device view is not copied, so the I/O window keeps its text instead of being
        ' cleared.
        If (RichTextBox_FLASH_Device.Text <> "") Then

            RichTextBox_FLASH_InputOutput.Text = RichTextBox_FLASH_Device.Text

        End If
    End Sub

    ''' <summary>
    ''' Loads the I/O window text into the FLASH buffer and the device view, treating it as primary
    ''' or secondary format.
    ''' </summary>
    Private Sub Button_FLASH_FromInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FLASH_FromInput.Click

        If (RichTextBox_FLASH_InputOutput.Text <> "") Then

            ' The buffer is overwritten before the format is known, so text matching neither
            ' format still replaces it, while the device view keeps its old content.
            DevBuff_FLASH_Memory = RichTextBox_FLASH_InputOutput.Text

            ' Only the first space-separated token of the first line is examined: "000100 FF 00"
            ' gives "000100" (6 characters, primary), and "FF 00 12" gives "FF" (2 characters,
            ' secondary).
            Dim entry() As String = Split(DevBuff_FLASH_Memory, vbLf)
            ' A first line holding a single token followed by CR before the LF keeps the CR, so
            ' "FF" plus CR has length 3 and neither branch runs; a leading space gives an empty
            ' token with the same result.
            entry = Split(entry(0), " ")


            ' The end and start boxes are filled from HighRange and LowRange on the raw buffer,
            ' before any RelativeMem rewrite.
            If (Len(entry(0)) = 6) Then 'Formato Primario

                'apro con faccio vedere e abilito le opzioni per decidere oltre al compilatore

                TextBox_FLASH_EndAddress.Text = HighRange(DevBuff_FLASH_Memory)
                TextBox_FLASH_StartAddress.Text = LowRange(DevBuff_FLASH_Memory)

                ' With relative addressing chosen, the stored and displayed buffer is the
                ' RelativeMem result, so the device view differs from the I/O window.
                If (RadioButton_FLASH_WindowRelAddress.Checked = True) Then

                    DevBuff_FLASH_Memory = RelativeMem(DevBuff_FLASH_Memory, True)
                End If

                RichTextBox_FLASH_Device.Text = DevBuff_FLASH_Memory

                ' Only the primary path enables the Auto address-range option; the secondary path
                ' shows the options panel and enables verify but leaves Auto as it was.
                Panel_FLASH_WindowOptions.Visible = True
                Button_FLASH_RangeVerify.Enabled = True
                RadioButton_FLASH_AddessRange_Auto.Enabled = True

            End If

            ' The two format tests are separate Ifs, but they cannot both hold, since the token
            ' has only one length.
            If (Len(entry(0)) = 2) Then 'formato secondario

                ' When absolute addressing is not selected, or an address box is empty,
                ' secondary-format data reaches the device view unchanged.
                If (RadioButton_FLASH_WindowAbsAddress.Checked = True) And TextBox_FLASH_StartAddress.Text <> "" And TextBox_FLASH_EndAddress.Text <> "" Then

                    ' Range stays empty when the addresses fit none of the three regions, and
                    ' AbsoluteMem then receives an empty range string.
                    Dim range As String = ""

                    ' Both address boxes must hold hex text here, because CUInt raises an
                    ' exception on a non-hex string.
                    Dim startA As UInt32 = CUInt("&H" & TextBox_FLASH_StartAddress.Text) 'serve per controllare che gli indirizzi inseriti siano dentro il range assoluto address
                    Dim endA As UInt32 = CUInt("&H" & TextBox_FLASH_EndAddress.Text) 'serve per controllare che gli indirizzi inseriti siano dentro il range assoluto address

                    ' Only startA is compared with each low bound and endA with each high bound.
                    ' The tests run in order PM, UM, CF, and each match overwrites range, so the
                    ' last matching region wins: if PM were 0-FFFF and CF 0-FF, start 10 and end
                    ' 20 would match both and range would become the CF high bound.
                    If ((startA >= CUInt("&H" & CPU_Spec.PMRangeLow)) And (endA <= CUInt("&H" & CPU_Spec.PMRangeHigh))) Then
                        range = CPU_Spec.PMRangeHigh
                    End If

                    If ((startA >= CUInt("&H" & CPU_Spec.UMRangeLow)) And (endA <= CUInt("&H" & CPU_Spec.UMRangeHigh))) Then
                        range = CPU_Spec.UMRangeHigh
                    End If

                    If ((startA >= CUInt("&H" & CPU_Spec.CFRangeLow)) And (endA <= CUInt("&H" & CPU_Spec.CFRangeHigh))) Then
                        range = CPU_Spec.CFRangeHigh
                    End If

                    ' AbsoluteMem receives the box texts as typed plus the chosen high bound, and
                    ' its result replaces the buffer.
                    DevBuff_FLASH_Memory = AbsoluteMem(DevBuff_FLASH_Memory, TextBox_FLASH_StartAddress.Text, TextBox_FLASH_EndAddress.Text, range)

                End If

                ' The device view is refreshed whether or not AbsoluteMem ran.
                RichTextBox_FLASH_Device.Text = DevBuff_FLASH_Memory

                Panel_FLASH_WindowOptions.Visible = True
                Button_FLASH_RangeVerify.Enabled = True
            End If


        End If

    End Sub

    ''' <summary>
    ''' Only the I/O window is cleared; the buffer and the device view keep their content, so ToOut
    ''' can restore it.
    ''' </summary>
    Private Sub Button_FLASH_EraseWindowIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FLASH_EraseWindowIO.Click

        'Pulizia Window Input/Output

        RichTextBox_FLASH_InputOutput.Text = ""

    End Sub

    '########################## EEPROM BUTTONS ##########################

    Private Sub Button_EEPROM_ToOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_EEPROM_ToOut.Click

        ' As in FLASH, an empty device view leaves the I/O window untouched.
        If (RichTextBox_EEPROM_Device.Text <> "") Then

            RichTextBox_EEPROM_InputOutput.Text = RichTextBox_EEPROM_Device.Text

        End If

    End Sub

    ''' <summary>
    ''' EEPROM loading follows the FLASH steps, except that the secondary path uses one fixed range.
    ''' </summary>
    Private Sub Button_EEPROM_FromInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_EEPROM_FromInput.Click

        If (RichTextBox_EEPROM_InputOutput.Text <> "") Then

            DevBuff_EEPROM_Memory = RichTextBox_EEPROM_InputOutput.Text

            Dim entry() As String = Split(DevBuff_EEPROM_Memory, vbLf)
            ' The format is classified by the first token of the first line, as in the FLASH load.
            entry = Split(entry(0), " ")


            If (Len(entry(0)) = 6) Then 'Formato Primario

                'apro con faccio vedere e abilito le opzioni per decidere oltre al compilatore

                TextBox_EEPROM_EndAddress.Text = HighRange(DevBuff_EEPROM_Memory)
                ' Start and end come from the raw buffer before any relative rewrite.
                TextBox_EEPROM_StartAddress.Text = LowRange(DevBuff_EEPROM_Memory)

                If (RadioButton_EEPROM_WindowRelAddress.Checked = True) Then

                    ' The relative rewrite replaces the stored buffer, not only what is shown.
                    DevBuff_EEPROM_Memory = RelativeMem(DevBuff_EEPROM_Memory, True)

                End If

                RichTextBox_EEPROM_Device.Text = DevBuff_EEPROM_Memory

                Panel_EEPROM_WindowOptions.Visible = True
                Button_EEPROM_RangeVerify.Enabled = True
                ' As in FLASH, the Auto option is enabled only after a primary-format load.
                RadioButton_EEPROM_AddessRange_Auto.Enabled = True

            End If

            If (Len(entry(0)) = 2) Then 'formato secondario

                ' Without absolute mode and two filled boxes, secondary data is shown as loaded.
                If (RadioButton_EEPROM_WindowAbsAddress.Checked = True) And TextBox_EEPROM_StartAddress.Text <> "" And TextBox_EEPROM_EndAddress.Text <> "" Then

                    Dim range As String = ""

                    ' Both boxes must hold hex text, since CUInt raises an exception on any
                    ' other text.
                    Dim startA As UInt32 = CUInt("&H" & TextBox_EEPROM_StartAddress.Text)
                    Dim endA As UInt32 = CUInt("&H" & TextBox_EEPROM_EndAddress.Text)

                    ' No region is chosen here: range is always the DM high bound of CPU_Spec,
                    ' whatever addresses the boxes hold.
                    range = CPU_Spec.DMRangeHigh

                    ' The boxes' texts, not the parsed values, are what AbsoluteMem receives.
                    DevBuff_EEPROM_Memory = AbsoluteMem(DevBuff_EEPROM_Memory, TextBox_EEPROM_StartAddress.Text, TextBox_EEPROM_EndAddress.Text, range)

                End If

                RichTextBox_EEPROM_Device.Text = DevBuff_EEPROM_Memory

                Panel_EEPROM_WindowOptions.Visible = True
                Button_EEPROM_RangeVerify.Enabled = True

            End If


        End If
    End Sub

    ''' <summary>
    ''' Clears the EEPROM I/O window only; the buffer and device view remain.
    ''' </summary>
    Private Sub Button_EEPROM_EraseWindowIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_EEPROM_EraseWindowIO.Click

        'Pulizia Window Input/Output

        RichTextBox_EEPROM_InputOutput.Text = ""

    End Sub

    '########################## I2C-EEPROM BUTTONS ##########################

    Private Sub Button_I2CEE_ToOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_I2CEE_ToOut.Click

        ' An empty device view is not copied over the I2C-EEPROM I/O window.
        If (RichTextBox_I2CEE_Device.Text <> "") Then

            RichTextBox_I2CEE_InputOutput.Text = RichTextBox_I2CEE_Device.Text

        End If
    End Sub


    ''' <summary>
    ''' I2C-EEPROM loading repeats the FLASH steps, using I2CEEprom_Spec for the secondary range.
    ''' </summary>
    Private Sub Button_I2CEE_FromInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_I2CEE_FromInput.Click

        If (RichTextBox_I2CEE_InputOutput.Text <> "") Then

            DevBuff_I2CEE_Memory = RichTextBox_I2CEE_InputOutput.Text

            Dim entry() As String = Split(DevBuff_I2CEE_Memory, vbLf)
            entry = Split(entry(0), " ")


            If (Len(entry(0)) = 6) Then 'Formato Primario

                'apro con faccio vedere e abilito le opzioni per decidere oltre al compilatore

                TextBox_I2CEE_EndAddress.Text = HighRange(DevBuff_I2CEE_Memory)
                ' The start box is written after the end box, and its TextChanged check then runs
                ' against the full range.
                TextBox_I2CEE_StartAddress.Text = LowRange(DevBuff_I2CEE_Memory)

                If (RadioButton_I2CEE_WindowRelAddress.Checked = True) Then

                    DevBuff_I2CEE_Memory = RelativeMem(DevBuff_I2CEE_Memory, True)
                End If

                RichTextBox_I2CEE_Device.Text = DevBuff_I2CEE_Memory

                Panel_I2CEE_WindowOptions.Visible = True
                Button_I2CEE_RangeVerify.Enabled = True
                RadioButton_I2CEE_AddessRange_Auto.Enabled = True

            End If

            If (Len(entry(0)) = 2) Then 'formato secondario

                ' As in the other sections, absolute rewriting needs the absolute option and both
                ' address boxes filled.
                If (RadioButton_I2CEE_WindowAbsAddress.Checked = True) And TextBox_I2CEE_StartAddress.Text <> "" And TextBox_I2CEE_EndAddress.Text <> "" Then

                    Dim range As String = ""

                    ' Both boxes must hold hex text, since CUInt raises an exception on any
                    ' other text.
                    Dim startA As UInt32 = CUInt("&H" & TextBox_I2CEE_StartAddress.Text)
                    Dim endA As UInt32 = CUInt("&H" & TextBox_I2CEE_EndAddress.Text)

                    ' The range is always the full-range high bound of I2CEEprom_Spec, with no
                    ' region selection.
                    range = I2CEEprom_Spec.FullRangeHigh

                    DevBuff_I2CEE_Memory = AbsoluteMem(DevBuff_I2CEE_Memory, TextBox_I2CEE_StartAddress.Text, TextBox_I2CEE_EndAddress.Text, range)

                End If

                RichTextBox_I2CEE_Device.Text = DevBuff_I2CEE_Memory

                Panel_I2CEE_WindowOptions.Visible = True
                Button_I2CEE_RangeVerify.Enabled = True

            End If


        End If
    End Sub


    ''' <summary>
    ''' Clears the I2C-EEPROM I/O window only.
    ''' </summary>
    Private Sub Button_I2CEE_EraseWindowIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_I2CEE_EraseWindowIO.Click

        'Pulizia Window Input/Output

        RichTextBox_I2CEE_InputOutput.Text = ""

    End Sub

    '########################## I2C-FRAM BUTTONS ##########################


    Private Sub Button_I2CFRAM_ToOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_I2CFRAM_ToOut.Click

        ' An empty device view is not copied over the I2C-FRAM I/O window.
        If (RichTextBox_I2CFRAM_Device.Text <> "") Then

            RichTextBox_I2CFRAM_InputOutput.Text = RichTextBox_I2CFRAM_Device.Text

        End If
    End Sub

    ''' <summary>
    ''' I2C-FRAM loading repeats the same steps, using I2CFram_Spec for the secondary range.
    ''' </summary>
    Private Sub Button_I2CFRAM_FromInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_I2CFRAM_FromInput.Click

        If (RichTextBox_I2CFRAM_InputOutput.Text <> "") Then

            DevBuff_I2CFRAM_Memory = RichTextBox_I2CFRAM_InputOutput.Text

            Dim entry() As String = Split(DevBuff_I2CFRAM_Memory, vbLf)
            entry = Split(entry(0), " ")


            ' Six-character first tokens are treated as primary format, exactly as in the other
            ' sections.
            If (Len(entry(0)) = 6) Then 'Formato Primario

                'apro con faccio vedere e abilito le opzioni per decidere oltre al compilatore

                TextBox_I2CFRAM_EndAddress.Text = HighRange(DevBuff_I2CFRAM_Memory)
                TextBox_I2CFRAM_StartAddress.Text = LowRange(DevBuff_I2CFRAM_Memory)

                If (RadioButton_I2CFRAM_WindowRelAddress.Checked = True) Then

                    DevBuff_I2CFRAM_Memory = RelativeMem(DevBuff_I2CFRAM_Memory, True)
                End If

                RichTextBox_I2CFRAM_Device.Text = DevBuff_I2CFRAM_Memory

                Panel_I2CFRAM_WindowOptions.Visible = True
                Button_I2CFRAM_RangeVerify.Enabled = True
                RadioButton_I2CFRAM_AddessRange_Auto.Enabled = True

            End If

            ' Two-character first tokens are treated as secondary format; the buffer is shown even
            ' when no absolute rewrite happens.
            If (Len(entry(0)) = 2) Then 'formato secondario

                If (RadioButton_I2CFRAM_WindowAbsAddress.Checked = True) And TextBox_I2CFRAM_StartAddress.Text <> "" And TextBox_I2CFRAM_EndAddress.Text <> "" Then

                    Dim range As String = ""

                    ' Both boxes must hold hex text, since CUInt raises an exception on any
                    ' other text.
                    Dim startA As UInt32 = CUInt("&H" & TextBox_I2CFRAM_StartAddress.Text)
                    Dim endA As UInt32 = CUInt("&H" & TextBox_I2CFRAM_EndAddress.Text)

                    ' The range is always the full-range high bound of I2CFram_Spec.
                    range = I2CFram_Spec.FullRangeHigh

                    DevBuff_I2CFRAM_Memory = AbsoluteMem(DevBuff_I2CFRAM_Memory, TextBox_I2CFRAM_StartAddress.Text, TextBox_I2CFRAM_EndAddress.Text, range)

                End If

                RichTextBox_I2CFRAM_Device.Text = DevBuff_I2CFRAM_Memory

                Panel_I2CFRAM_WindowOptions.Visible = True
                Button_I2CFRAM_RangeVerify.Enabled = True

            End If


        End If
    End Sub

    ''' <summary>
    ''' Clears the I2C-FRAM I/O window only; DevBuff_I2CFRAM_Memory keeps the last loaded data.
    ''' </summary>
    Private Sub Button_I2CFRAM_EraseWindowIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_I2CFRAM_EraseWindowIO.Click

        'Pulizia Window Input/Output

        RichTextBox_I2CFRAM_InputOutput.Text = ""

    End Sub

#End Region


End Class
