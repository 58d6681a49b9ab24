' Handles the clock panel and the memory-window views of the form. The clock panel has two states,
' idle and setup. Setup unlocks the NumericUpDown fields and shows Ok, Cancel and Now, and each of
' those three either writes or discards the values and returns to idle. F_SetupCLOCK records which
' state is active. Write_Clock gathers the panel values into Clock as zero-padded strings, encodes
' them with SetClock and passes the result to Write_Memory. Four memory views (FLASH, EEPROM,
' I2CEE, I2CFRAM) share one set of handlers: erase the window, switch the text between relative
' and absolute addressing through Funzioni_Device, and pick a manual or automatic address range,
' with Auto enabled only after a successful switch to absolute mode.
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.VisualBasic.Logging
Partial Public Class MemoryControl_Form
    Inherits Form


    ''' <summary>
    ''' Enters setup: the Setup button hides itself and the panel is unlocked so the fields can be
    ''' edited. F_SetupCLOCK stays True until Ok, Cancel or Now clears it.
    ''' </summary>
    Private Sub Button_CLOCK_Setup_Click(sender As Object, e As EventArgs) Handles Button_CLOCK_Setup.Click
        ' sender is typed Object, so visible is resolved late-bound at run time; here sender is
        ' the Setup button itself.
        sender.visible = False

        Panel_CLOCK.Enabled = True
        Button_CLOCK_Ok.Visible = True
        Button_CLOCK_Cancel.Visible = True
        Button_CLOCK_Now.Visible = True

        F_SetupCLOCK = True

    End Sub

    ''' <summary>
    ''' Fills every field from the local clock and writes it at once, then restores the idle layout
    ''' the same way Ok does, so no separate confirm step follows.
    ''' </summary>
    Private Sub Button_CLOCK_Now_Click(sender As Object, e As EventArgs) Handles Button_CLOCK_Now.Click
        Dim Adesso As Date = Date.Now
        NumericUpDown_CLOCK_Year.Value = Adesso.Year
        NumericUpDown_CLOCK_Month.Value = Adesso.Month
        NumericUpDown_CLOCK_Day.Value = Adesso.Day
        ' Date.DayOfWeek is the DayOfWeek enum, numbered 0 for Sunday through 6 for Saturday, so
        ' the field receives that numbering. Each assignment here must fall within the control's
        ' Minimum and Maximum, or NumericUpDown throws ArgumentOutOfRangeException.
        NumericUpDown_CLOCK_DayOfWeek.Value = Adesso.DayOfWeek
        NumericUpDown_CLOCK_Hour.Value = Adesso.Hour
        NumericUpDown_CLOCK_Minute.Value = Adesso.Minute
        NumericUpDown_CLOCK_Second.Value = Adesso.Second

        ' The write must come after all seven fields are set, because Write_Clock reads the values
        ' back from the controls and not from Adesso. Its Boolean result is not checked, so the
        ' layout resets either way.
        Write_Clock()

        sender.visible = False

        Button_CLOCK_Cancel.Visible = False
        Button_CLOCK_Ok.Visible = False
        Panel_CLOCK.Enabled = False
        Button_CLOCK_Setup.Visible = True

        F_SetupCLOCK = False
    End Sub

    ''' <summary>
    ''' Leaves setup without writing anything; the fields keep whatever was typed until Now or
    ''' another write changes them.
    ''' </summary>
    Private Sub Button_CLOCK_Cancel_Click(sender As Object, e As EventArgs) Handles Button_CLOCK_Cancel.Click
        sender.visible = False
        Button_CLOCK_Ok.Visible = False
        Button_CLOCK_Now.Visible = False
        Panel_CLOCK.Enabled = False
        Button_CLOCK_Setup.Visible = True
        F_SetupCLOCK = False

    End Sub

    ''' <summary>
    ''' Same teardown as Now, but it writes the values the user entered instead of the current time.
    ''' </summary>
    Private Sub Button_CLOCK_Ok_Click(sender As Object, e As EventArgs) Handles Button_CLOCK_Ok.Click
        Write_Clock()

        sender.visible = False
        Button_CLOCK_Cancel.Visible = False
        Button_CLOCK_Now.Visible = False
        Panel_CLOCK.Enabled = False
        Button_CLOCK_Setup.Visible = True
        F_SetupCLOCK = False

    End Sub

    ''' <summary>
    ''' Returns True when Write_Memory gives back a non-empty string and False otherwise. Values
    ''' come only from NumericUpDown controls placed directly in Panel_CLOCK and are matched by
    ''' control name, so renaming a control in the designer drops its field from Clock without any
    ''' error.
    ''' </summary>
    Private Function Write_Clock() As Boolean
        Dim DecToBcdstr As String
        Dim temp As String


        Dim F_Ris As Boolean = False


        Dim read As Object
        Dim s As String
        Dim D As Byte

        ' read is an Object and its Maximum, value and name members are reached late-bound. The
        ' iteration order does not matter, because each name fills a different Clock member.
        For Each read In Panel_CLOCK.Controls
            If TypeOf (read) Is NumericUpDown Then
                ' The padding width is the digit count of the control's Maximum. Str puts a
                ' leading space before non-negative numbers, and Trim removes it. With Maximum 59
                ' and Value 7, D is 2 and s becomes "07"; with Maximum 6 and Value 3, D is 1 and s
                ' stays "3".
                D = Len(Trim(Str(read.Maximum)))
                s = Trim(Str(read.value))
                While Len(s) < D
                    s = "0" & s
                End While
                ' A NumericUpDown whose name is not listed is padded and then ignored, and any
                ' Clock member without a matching control keeps its earlier value.
                Select Case read.name
                    Case "NumericUpDown_CLOCK_Day"
                        Clock.Day = s
                    Case "NumericUpDown_CLOCK_Month"
                        Clock.Month = s

                    Case "NumericUpDown_CLOCK_Year"
                        Clock.Year = s

                    Case "NumericUpDown_CLOCK_DayOfWeek"
                        Clock.DayOfWeek = s

                    Case "NumericUpDown_CLOCK_Hour"
                        Clock.Hours = s

                    Case "NumericUpDown_CLOCK_Minute"
                        Clock.Minutes = s

                    Case "NumericUpDown_CLOCK_Second"
                        Clock.Seconds = s

                End Select
            End If
        Next read

        ' Clock is not local, so the values stored above remain in it after this call; SetClock's
        ' result is the data string handed to Write_Memory.
        DecToBcdstr = SetClock(Clock)
        temp = Write_Memory(0, 6, 16, DecToBcdstr, False, True)
        ' Both Nothing and an empty string count as failure.
        If Not String.IsNullOrEmpty(temp) Then
            F_Ris = True
        End If

        Return F_Ris
    End Function

    ''' <summary>
    ''' Clears the stored buffer and the visible text together, so the two stay equal. With nothing
    ''' left to convert, the window options are hidden, Auto is disabled and both range actions are
    ''' turned off. The EEPROM, I2CEE and I2CFRAM handlers below repeat these steps for their own
    ''' views.
    ''' </summary>
    Private Sub Button_FLASH_EraseWindow_Click(sender As Object, e As EventArgs) Handles Button_FLASH_EraseWindow.Click
        DevBuff_FLASH_Memory = ""
        RichTextBox_FLASH_Device.Text = DevBuff_FLASH_Memory
        Panel_FLASH_WindowOptions.Visible = False
        RadioButton_FLASH_AddessRange_Auto.Enabled = False
        ' Moves focus to Manual. The range textboxes are enabled explicitly on the next lines, so
        ' they are editable whatever that does to Manual's Checked state.
        RadioButton_FLASH_AddressRange_Manual.Select()

        TextBox_FLASH_StartAddress.Enabled = True
        TextBox_FLASH_EndAddress.Enabled = True
        Button_FLASH_RangeVerify.Enabled = False
        Button_FLASH_RangeWrite.Enabled = False

    End Sub
    Private Sub Button_EEPROM_EraseWindow_Click(sender As Object, e As EventArgs) Handles Button_EEPROM_EraseWindow.Click
        DevBuff_EEPROM_Memory = ""
        RichTextBox_EEPROM_Device.Text = DevBuff_EEPROM_Memory
        Panel_EEPROM_WindowOptions.Visible = False
        RadioButton_EEPROM_AddessRange_Auto.Enabled = False
        RadioButton_EEPROM_AddressRange_Manual.Select()

        TextBox_EEPROM_StartAddress.Enabled = True
        TextBox_EEPROM_EndAddress.Enabled = True
        Button_EEPROM_RangeVerify.Enabled = False
        Button_EEPROM_RangeWrite.Enabled = False
    End Sub

    Private Sub Button_I2CEE_EraseWindow_Click(sender As Object, e As EventArgs) Handles Button_I2CEE_EraseWindow.Click
        DevBuff_I2CEE_Memory = ""
        RichTextBox_I2CEE_Device.Text = DevBuff_I2CEE_Memory
        Panel_I2CEE_WindowOptions.Visible = False
        RadioButton_I2CEE_AddessRange_Auto.Enabled = False
        RadioButton_I2CEE_AddressRange_Manual.Select()

        TextBox_I2CEE_StartAddress.Enabled = True
        TextBox_I2CEE_EndAddress.Enabled = True
        Button_I2CEE_RangeVerify.Enabled = False
        Button_I2CEE_RangeWrite.Enabled = False
    End Sub


    Private Sub Button_I2CFRAM_EraseWindow_Click(sender As Object, e As EventArgs) Handles Button_I2CFRAM_EraseWindow.Click
        DevBuff_I2CFRAM_Memory = ""
        RichTextBox_I2CFRAM_Device.Text = DevBuff_I2CFRAM_Memory
        Panel_I2CFRAM_WindowOptions.Visible = False
        RadioButton_I2CFRAM_AddessRange_Auto.Enabled = False
        RadioButton_I2CFRAM_AddressRange_Manual.Select()

        TextBox_I2CFRAM_StartAddress.Enabled = True
        TextBox_I2CFRAM_EndAddress.Enabled = True
        Button_I2CFRAM_RangeVerify.Enabled = False
        Button_I2CFRAM_RangeWrite.Enabled = False
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when the button gains the check and when it loses it, hence the
    ''' two branches. The range is filled in automatically only while the options panel is shown and
    ''' the view is in absolute mode; otherwise checking Auto changes nothing.
    ''' </summary>
    Private Sub RadioButton_FLASH_AddessRange_Auto_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_FLASH_AddessRange_Auto.CheckedChanged
        If sender.checked Then
            If Panel_FLASH_WindowOptions.Visible Then
                If RadioButton_FLASH_WindowAbsAddress.Checked Then

                    ' LowRange and HighRange derive the bounds from the displayed text itself. The
                    ' textboxes are then locked so the range cannot drift from that text, and only
                    ' then is RangeWrite allowed.
                    TextBox_FLASH_StartAddress.Text = Funzioni_Device.LowRange(RichTextBox_FLASH_Device.Text)
                    TextBox_FLASH_EndAddress.Text = Funzioni_Device.HighRange(RichTextBox_FLASH_Device.Text)

                    TextBox_FLASH_StartAddress.Enabled = False
                    TextBox_FLASH_EndAddress.Enabled = False
                    Button_FLASH_RangeWrite.Enabled = True
                End If
            End If
        Else
            ' RangeWrite is withdrawn when Auto loses its check; the Manual handlers never touch
            ' it.
            Button_FLASH_RangeWrite.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' EEPROM copy of the FLASH Auto handler, working on the EEPROM view and controls.
    ''' </summary>
    Private Sub RadioButton_EEPROM_AddessRange_Auto_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_EEPROM_AddessRange_Auto.CheckedChanged
        If sender.checked Then
            If Panel_EEPROM_WindowOptions.Visible Then
                If RadioButton_EEPROM_WindowAbsAddress.Checked Then
                    TextBox_EEPROM_StartAddress.Text = Funzioni_Device.LowRange(RichTextBox_EEPROM_Device.Text)
                    TextBox_EEPROM_EndAddress.Text = Funzioni_Device.HighRange(RichTextBox_EEPROM_Device.Text)

                    TextBox_EEPROM_StartAddress.Enabled = False
                    TextBox_EEPROM_EndAddress.Enabled = False
                    Button_EEPROM_RangeWrite.Enabled = True
                End If
            End If
        Else
            Button_EEPROM_RangeWrite.Enabled = False
        End If
    End Sub



    ''' <summary>
    ''' I2CEE copy of the FLASH Auto handler.
    ''' </summary>
    Private Sub RadioButton_I2CEE_AddessRange_Auto_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_I2CEE_AddessRange_Auto.CheckedChanged
        If sender.checked Then
            If Panel_I2CEE_WindowOptions.Visible Then
                If RadioButton_I2CEE_WindowAbsAddress.Checked Then
                    TextBox_I2CEE_StartAddress.Text = Funzioni_Device.LowRange(RichTextBox_I2CEE_Device.Text)
                    TextBox_I2CEE_EndAddress.Text = Funzioni_Device.HighRange(RichTextBox_I2CEE_Device.Text)

                    TextBox_I2CEE_StartAddress.Enabled = False
                    TextBox_I2CEE_EndAddress.Enabled = False
                    Button_I2CEE_RangeWrite.Enabled = True
                End If
            End If
        Else
            Button_I2CEE_RangeWrite.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' I2CFRAM copy of the FLASH Auto handler.
    ''' </summary>
    Private Sub RadioButton_I2CFRAM_AddessRange_Auto_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_I2CFRAM_AddessRange_Auto.CheckedChanged
        If sender.checked Then
            If Panel_I2CFRAM_WindowOptions.Visible Then
                If RadioButton_I2CFRAM_WindowAbsAddress.Checked Then

                    TextBox_I2CFRAM_StartAddress.Text = Funzioni_Device.LowRange(RichTextBox_I2CFRAM_Device.Text)
                    TextBox_I2CFRAM_EndAddress.Text = Funzioni_Device.HighRange(RichTextBox_I2CFRAM_Device.Text)

                    TextBox_I2CFRAM_StartAddress.Enabled = False
                    TextBox_I2CFRAM_EndAddress.Enabled = False
                    Button_I2CFRAM_RangeWrite.Enabled = True
                End If
            End If
        Else
            Button_I2CFRAM_RangeWrite.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Only unlocks the range textboxes and keeps their text, so bounds filled in earlier by Auto
    ''' stay as a starting point for editing.
    ''' </summary>
    Private Sub RadioButton_FLASH_AddressRange_Manual_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_FLASH_AddressRange_Manual.CheckedChanged
        If sender.checked Then
            TextBox_FLASH_StartAddress.Enabled = True
            TextBox_FLASH_EndAddress.Enabled = True
        End If
    End Sub

    Private Sub RadioButton_EEPROM_AddressRange_Manual_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_EEPROM_AddressRange_Manual.CheckedChanged
        If sender.checked Then
            TextBox_EEPROM_StartAddress.Enabled = True
            TextBox_EEPROM_EndAddress.Enabled = True
        End If
    End Sub


    Private Sub RadioButton_I2CEE_AddressRange_Manual_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_I2CEE_AddressRange_Manual.CheckedChanged
        If sender.checked Then
            TextBox_I2CEE_StartAddress.Enabled = True
            TextBox_I2CEE_EndAddress.Enabled = True
        End If
    End Sub

    Private Sub RadioButton_I2CFRAM_AddressRange_Manual_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_I2CFRAM_AddressRange_Manual.CheckedChanged
        If sender.checked Then
            TextBox_I2CFRAM_StartAddress.Enabled = True
            TextBox_I2CFRAM_EndAddress.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Switches the view to relative addressing. Manual is checked and the textboxes unlocked
    ''' before RelativeMem rewrites the text. Auto stays disabled, because its range detection runs
    ''' only in absolute mode.
    ''' </summary>
    Private Sub RadioButton_FLASH_WindowRelAddress_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_FLASH_WindowRelAddress.CheckedChanged
        If sender.checked Then
            RadioButton_FLASH_AddressRange_Manual.Checked = True
            TextBox_FLASH_StartAddress.Enabled = True
            TextBox_FLASH_EndAddress.Enabled = True
            RadioButton_FLASH_AddessRange_Auto.Enabled = False
            ' RelativeMem receives the current view text and True, and its result replaces the
            ' text, so the conversion acts on whatever the view holds at this moment.
            RichTextBox_FLASH_Device.Text = Funzioni_Device.RelativeMem(RichTextBox_FLASH_Device.Text, True)
            RichTextBox_FLASH_Device.Select()
            RadioButton_FLASH_AddessRange_Auto.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' EEPROM copy of the FLASH relative-mode handler.
    ''' </summary>
    Private Sub RadioButton_EEPROM_WindowRelAddress_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_EEPROM_WindowRelAddress.CheckedChanged
        If sender.checked Then
            RadioButton_EEPROM_AddressRange_Manual.Checked = True
            TextBox_EEPROM_StartAddress.Enabled = True
            TextBox_EEPROM_EndAddress.Enabled = True
            RadioButton_EEPROM_AddessRange_Auto.Enabled = False
            RichTextBox_EEPROM_Device.Text = Funzioni_Device.RelativeMem(RichTextBox_EEPROM_Device.Text, True)
            RichTextBox_EEPROM_Device.Select()
            RadioButton_EEPROM_AddessRange_Auto.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' I2CEE copy of the FLASH relative-mode handler.
    ''' </summary>
    Private Sub RadioButton_I2CEE_WindowRelAddress_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_I2CEE_WindowRelAddress.CheckedChanged
        If sender.checked Then
            RadioButton_I2CEE_AddressRange_Manual.Checked = True
            TextBox_I2CEE_StartAddress.Enabled = True
            TextBox_I2CEE_EndAddress.Enabled = True
            RadioButton_I2CEE_AddessRange_Auto.Enabled = False
            RichTextBox_I2CEE_Device.Text = Funzioni_Device.RelativeMem(RichTextBox_I2CEE_Device.Text, True)
            RichTextBox_I2CEE_Device.Select()
            RadioButton_I2CEE_AddessRange_Auto.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' I2CFRAM copy of the FLASH relative-mode handler.
    ''' </summary>
    Private Sub RadioButton_I2CFRAM_WindowRelAddress_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_I2CFRAM_WindowRelAddress.CheckedChanged
        If sender.checked Then
            RadioButton_I2CFRAM_AddressRange_Manual.Checked = True
            TextBox_I2CFRAM_StartAddress.Enabled = True
            TextBox_I2CFRAM_EndAddress.Enabled = True
            RadioButton_I2CFRAM_AddessRange_Auto.Enabled = False
            RichTextBox_I2CFRAM_Device.Text = Funzioni_Device.RelativeMem(RichTextBox_I2CFRAM_Device.Text, True)
            RichTextBox_I2CFRAM_Device.Select()
            RadioButton_I2CFRAM_AddessRange_Auto.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Switches to absolute addressing only when the range in the textboxes lies inside one known
    ''' CPU memory region; otherwise the check is undone. If PMRangeLow or PMRangeHigh is Nothing,
    ''' the handler does nothing and the button stays checked with the text unchanged.
    ''' </summary>
    Private Sub RadioButton_FLASH_WindowAbsAddress_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_FLASH_WindowAbsAddress.CheckedChanged


        If sender.checked Then
            Dim BottomRange As String
            Dim StartAddress As UInteger
            Dim EndAddress As UInteger

            If CPU_Spec.PMRangeLow IsNot Nothing And CPU_Spec.PMRangeHigh IsNot Nothing Then

                ' BottomRange stays "" when either textbox is empty, so an empty bound rejects the
                ' switch below.
                BottomRange = ""
                If TextBox_FLASH_StartAddress.Text <> "" And TextBox_FLASH_EndAddress.Text <> "" Then

                    ' The text is parsed as hex, so "1A0" becomes 416. Input that is not hex
                    ' rejects the switch in the same way as a span outside every known region.
                    If Not UInteger.TryParse(TextBox_FLASH_StartAddress.Text, System.Globalization.NumberStyles.HexNumber, Nothing, StartAddress) OrElse Not UInteger.TryParse(TextBox_FLASH_EndAddress.Text, System.Globalization.NumberStyles.HexNumber, Nothing, EndAddress) Then
                        sender.checked = False
                        Exit Sub
                    End If

                    ' The three tests run in order, and a later match overwrites an earlier one,
                    ' so a span that fits several regions takes CF over UM over PM. Example: start
                    ' "200" and end "3FF" parse to 512 and 1023; with PMRangeLow "0" and
                    ' PMRangeHigh "FFFF" the span fits and BottomRange becomes "FFFF".
                    If StartAddress >= CUInt("&H" & CPU_Spec.PMRangeLow) And EndAddress <= CUInt("&H" & CPU_Spec.PMRangeHigh) Then BottomRange = CPU_Spec.PMRangeHigh
                    If StartAddress >= CUInt("&H" & CPU_Spec.UMRangeLow) And EndAddress <= CUInt("&H" & CPU_Spec.UMRangeHigh) Then BottomRange = CPU_Spec.UMRangeHigh
                    If StartAddress >= CUInt("&H" & CPU_Spec.CFRangeLow) And EndAddress <= CUInt("&H" & CPU_Spec.CFRangeHigh) Then BottomRange = CPU_Spec.CFRangeHigh
                End If
                If BottomRange = "" Then
                    ' Setting Checked to False raises CheckedChanged again, but that nested call
                    ' does nothing because its sender.checked test fails.
                    sender.checked = False
                    Exit Sub
                End If
                ' AbsoluteMem receives the raw hex text of both bounds, not the parsed numbers,
                ' together with the high bound of the matched region. Auto becomes available only
                ' after this conversion succeeds.
                RichTextBox_FLASH_Device.Text = Funzioni_Device.AbsoluteMem(RichTextBox_FLASH_Device.Text, TextBox_FLASH_StartAddress.Text, TextBox_FLASH_EndAddress.Text, BottomRange)

                RichTextBox_FLASH_Device.Select()
                RadioButton_FLASH_AddessRange_Auto.Enabled = True

            End If

        End If
    End Sub
    ''' <summary>
    ''' EEPROM version of the absolute switch. It tests only the DM region, so BottomRange ends up
    ''' as DMRangeHigh or stays empty.
    ''' </summary>
    Private Sub RadioButton_EEPROM_WindowAbsAddress_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_EEPROM_WindowAbsAddress.CheckedChanged


        If sender.checked Then
            Dim BottomRange As String
            Dim StartAddress As UInteger
            Dim EndAddress As UInteger

            If CPU_Spec.DMRangeLow IsNot Nothing And CPU_Spec.DMRangeHigh IsNot Nothing Then

                BottomRange = ""
                If TextBox_EEPROM_StartAddress.Text <> "" And TextBox_EEPROM_EndAddress.Text <> "" Then

                    ' Same hex parsing as the FLASH handler: text that does not parse undoes the
                    ' check before any range test.
                    If Not UInteger.TryParse(TextBox_EEPROM_StartAddress.Text, System.Globalization.NumberStyles.HexNumber, Nothing, StartAddress) OrElse Not UInteger.TryParse(TextBox_EEPROM_EndAddress.Text, System.Globalization.NumberStyles.HexNumber, Nothing, EndAddress) Then
                        sender.checked = False
                        Exit Sub
                    End If

                    If StartAddress >= CUInt("&H" & CPU_Spec.DMRangeLow) And EndAddress <= CUInt("&H" & CPU_Spec.DMRangeHigh) Then BottomRange = CPU_Spec.DMRangeHigh

                End If
                If BottomRange = "" Then
                    sender.checked = False
                    Exit Sub
                End If
                RichTextBox_EEPROM_Device.Text = Funzioni_Device.AbsoluteMem(RichTextBox_EEPROM_Device.Text, TextBox_EEPROM_StartAddress.Text, TextBox_EEPROM_EndAddress.Text, BottomRange)

                RichTextBox_EEPROM_Device.Select()
                RadioButton_EEPROM_AddessRange_Auto.Enabled = True

            End If

        End If
    End Sub

    ''' <summary>
    ''' I2CEE version of the absolute switch. The span must lie inside the single full range from
    ''' I2CEEprom_Spec, and BottomRange is its high bound.
    ''' </summary>
    Private Sub RadioButton_I2CEE_WindowAbsAddress_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_I2CEE_WindowAbsAddress.CheckedChanged
        If sender.checked Then
            Dim BottomRange As String
            Dim StartAddress As UInteger
            Dim EndAddress As UInteger

            If I2CEEprom_Spec.FullRangeLow IsNot Nothing And I2CEEprom_Spec.FullRangeHigh IsNot Nothing Then

                BottomRange = ""
                If TextBox_I2CEE_StartAddress.Text <> "" And TextBox_I2CEE_EndAddress.Text <> "" Then

                    If Not UInteger.TryParse(TextBox_I2CEE_StartAddress.Text, System.Globalization.NumberStyles.HexNumber, Nothing, StartAddress) OrElse Not UInteger.TryParse(TextBox_I2CEE_EndAddress.Text, System.Globalization.NumberStyles.HexNumber, Nothing, EndAddress) Then
                        sender.checked = False
                        Exit Sub
                    End If

                    If StartAddress >= CUInt("&H" & I2CEEprom_Spec.FullRangeLow) And EndAddress <= CUInt("&H" & I2CEEprom_Spec.FullRangeHigh) Then BottomRange = I2CEEprom_Spec.FullRangeHigh
                End If
                If BottomRange = "" Then
                    sender.checked = False
                    Exit Sub
                End If
                RichTextBox_I2CEE_Device.Text = Funzioni_Device.AbsoluteMem(RichTextBox_I2CEE_Device.Text, TextBox_I2CEE_StartAddress.Text, TextBox_I2CEE_EndAddress.Text, BottomRange)

                RichTextBox_I2CEE_Device.Select()
                RadioButton_I2CEE_AddessRange_Auto.Enabled = True

            End If
        End If
    End Sub
    ''' <summary>
    ''' I2CFRAM version of the absolute switch, tested against the single full range from
    ''' I2CFram_Spec.
    ''' </summary>
    Private Sub RadioButton_I2CFRAM_WindowAbsAddress_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_I2CFRAM_WindowAbsAddress.CheckedChanged
        If sender.checked Then
            Dim BottomRange As String
            Dim StartAddress As UInteger
            Dim EndAddress As UInteger

            If I2CFram_Spec.FullRangeLow IsNot Nothing And I2CFram_Spec.FullRangeHigh IsNot Nothing Then

                BottomRange = ""
                If TextBox_I2CFRAM_StartAddress.Text <> "" And TextBox_I2CFRAM_EndAddress.Text <> "" Then

                    If Not UInteger.TryParse(TextBox_I2CFRAM_StartAddress.Text, System.Globalization.NumberStyles.HexNumber, Nothing, StartAddress) OrElse Not UInteger.TryParse(TextBox_I2CFRAM_EndAddress.Text, System.Globalization.NumberStyles.HexNumber, Nothing, EndAddress) Then
                        sender.checked = False
                        Exit Sub
                    End If
                    If StartAddress >= CUInt("&H" & I2CFram_Spec.FullRangeLow) And EndAddress <= CUInt("&H" & I2CFram_Spec.FullRangeHigh) Then BottomRange = I2CFram_Spec.FullRangeHigh
                End If
                If BottomRange = "" Then
                    sender.checked = False
                    Exit Sub
                End If
                RichTextBox_I2CFRAM_Device.Text = Funzioni_Device.AbsoluteMem(RichTextBox_I2CFRAM_Device.Text, TextBox_I2CFRAM_StartAddress.Text, TextBox_I2CFRAM_EndAddress.Text, BottomRange)
                RichTextBox_I2CFRAM_Device.Select()
                RadioButton_I2CFRAM_AddessRange_Auto.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each key typed into the FLASH start box is replaced by whatever ImmissioneTesto_Hex returns
    ''' for it, so the character actually inserted is that result, not the key pressed.
    ''' </summary>
    Private Sub TextBox_FLASH_StartAddress_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_FLASH_StartAddress.KeyPress
        e.KeyChar = Funzioni_Device.ImmissioneTesto_Hex(e.KeyChar)
    End Sub

End Class
