Imports Xunit

Namespace Editor

''' <summary>BY11250_Config_Editor (002) in edit mode, run as the program runs with /lang=it /mode=edit.</summary>
Public Class EditorSession
    ''' <summary>
    ''' Form name that the agent calls use as their target, shared by every class of the collection.
    ''' </summary>
    Public Const Main As String = "Application_Form"
    ''' <summary>
    ''' One program instance serves the whole collection, so its state carries from test to test.
    ''' </summary>
    Public ReadOnly Tool As New ToolDomain("BY11250_Config_Editor", "/lang=it", "/mode=edit")
    ''' <summary>
    ''' A fresh temporary folder for each session, created in the constructor, for the files the
    ''' tests write.
    ''' </summary>
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        ' Rows in the grid mean the map has been read; the outcome is not asserted, so a slow
        ' start shows up in the first test instead.
        ToolDomain.Until(Function() Tool.Agent.IsOpen(Main) AndAlso Tool.Agent.Read(Main, "DGV_Parametri.RowCount") <> "0")
    End Sub

    ''' <summary>An image: inputs, relays and POD/SMS texts of a configured BY11250, as Intel HEX.</summary>
    Public Function Image() As String
        ' Keyed by address so the Intel HEX text comes out in address order; put overwrites any
        ' earlier byte at the same address.
        Dim bytes As New SortedDictionary(Of Integer, Byte)
        Dim put = Sub(address As Integer, data As Byte())
                      For i = 0 To data.Length - 1
                          bytes(address + i) = data(i)
                      Next
                  End Sub
        ' EEPROM offset 0 sits at 0xF00000 in the file: Eeprom(7, 2) later reads back the 0, 7
        ' placed here.
        put(&HF00000, {0, 25, 0, 10, 1, 0, 5, 0, 7, 0})        ' IN1 25/10 NC, IN2 5/7 NO
        put(&HF00010, {1, 2, 0})                                ' relays 1, 2, 0
        ' New Byte(21) holds 22 zero bytes, from 0x20 to 0x35, the span whose checksum is stored
        ' at 0x36.
        put(&HF00020, New Byte(21) {})                          ' thresholds off
        put(&H7000, Text.Encoding.ASCII.GetBytes("IT001E12345678  "))
        ' The SMS dialog shows this text with its markers replaced, as "IN1 ? OUT # POD
        ' IT001E12345678/".
        put(&H7100, Text.Encoding.ASCII.GetBytes("IN1 >K< OUT >Y< POD >P<>Z<".PadRight(140)))
        Return Boot.BootPackage.IntelHex(bytes)
    End Function

    ''' <summary>
    ''' Writes the content into the session folder, replacing any file of the same name, and returns
    ''' its full path for Apri_Immagine.
    ''' </summary>
    Public Function File(name As String, content As String) As String
        Dim path = IO.Path.Combine(Folder, name)
        IO.File.WriteAllText(path, content)
        Return path
    End Function
End Class

''' <summary>
''' Ties every class marked Collection("Editor") to one EditorSession and keeps xUnit from running
''' those classes in parallel with each other.
''' </summary>
<CollectionDefinition("Editor")>
Public Class EditorCollection
    Implements ICollectionFixture(Of EditorSession)
End Class

<Collection("Editor")>
Public Class EditorTests

    Private ReadOnly Session As EditorSession
    Private ReadOnly Ui As Agent
    Private Const Main As String = EditorSession.Main

    Public Sub New(session As EditorSession)
        Me.Session = session
        Ui = session.Tool.Agent
        ' xUnit builds a new instance for each test, so each test starts from the same freshly
        ' opened image, whatever the previous test wrote.
        Assert.Equal("True", Ui.Call(Main, "Apri_Immagine", session.File("immagine.hex", session.Image())))
    End Sub

    Private Function Eeprom(address As Integer, count As Integer) As Byte()
        ' ReadRangeFileMem takes an inclusive end address, hence address + count - 1.
        Return CType(Ui.CallShared(Main, "M_Modo_Editor", "ReadRangeFileMem", CUInt(address), CUInt(address + count - 1), "EEPROM"), Byte())
    End Function

    Private Function Value(key As String) As String
        ' Only rows 0 to 40 are searched; a key that is outside them or missing gives Nothing.
        For row = 0 To 40
            If Ui.Cell(Main, "DGV_Parametri", "Chiave", row) = key Then Return Ui.Cell(Main, "DGV_Parametri", "Valore", row)
        Next
        Return Nothing
    End Function

    ''' <summary>The group checksum the map asks for: ones' complement of the byte sum, big-endian.</summary>
    Private Function Checksum(address As Integer, count As Integer) As Byte()
        ' After the input test, bytes 0-9 are 1,44,0,10,3,0,5,0,7,0: the sum is 70 = 0x0046, and
        ' XOR 0xFFFF gives 0xFFB9, so the result is FF B9.
        Dim sum = (Eeprom(address, count).Sum(Function(b) CInt(b)) And &HFFFF) Xor &HFFFF
        Return {CByte(sum >> 8), CByte(sum And &HFF)}
    End Function

    Private Function OpenDialog(button As String, dialog As String) As Boolean
        Ui.Press(Main, button)
        ' True only if the dialog opens within Until's wait.
        Return ToolDomain.Until(Function() Ui.IsOpen(dialog))
    End Function

    <Fact>
    Public Sub The_map_gives_one_button_a_group_and_the_image_values_show_in_the_grids()
        ' These values come from the image, not from the map defaults: 25 from bytes 0-1, 1 from
        ' byte 4 and 2 from byte 0x11.
        Assert.Equal("25", Value("DelayOn_IN1"))
        Assert.Equal("1", Value("Config_IN1"))
        Assert.Equal("2", Value("SelModeRel2"))
        Assert.Equal("IT001E12345678", Ui.Cell(Main, "DGV_Risorse", "Testo", 0))
    End Sub

    <Fact>
    Public Sub A_click_on_a_tab_header_shows_that_tab_and_a_drag_onto_another_reorders_them()
        Const Tabs = "TabControl_Valori.TabPages."
        ' Mouse with one control clicks it; with two controls it drags from the first onto the
        ' second.
        Ui.Mouse(Main, Tabs & "1")
        Assert.True(ToolDomain.Until(Function() Ui.Read(Main, "TabControl_Valori.SelectedTab.Text") = "Risorse"))
        Assert.Equal("Parametri", Ui.Read(Main, Tabs & "0.Text"))
        Ui.Mouse(Main, Tabs & "0")
        Assert.True(ToolDomain.Until(Function() Ui.Read(Main, "TabControl_Valori.SelectedTab.Text") = "Parametri"))
        ' Dragging tab 0 onto tab 1 swaps them, while the Parametri page stays selected.
        Ui.Mouse(Main, Tabs & "0", Tabs & "1")
        Assert.True(ToolDomain.Until(Function() Ui.Read(Main, Tabs & "0.Text") = "Risorse"))
        Assert.Equal("Parametri", Ui.Read(Main, "TabControl_Valori.SelectedTab.Text"))
        ' Dragging back restores the order the other tests expect.
        Ui.Mouse(Main, Tabs & "1", Tabs & "0")
        Assert.True(ToolDomain.Until(Function() Ui.Read(Main, Tabs & "0.Text") = "Parametri"))
        ' Dragged either way, the dragged tab's page is the one shown.
        Assert.Equal({"Parametri", "True", "False"}, {Ui.Read(Main, "TabControl_Valori.SelectedTab.Text"), Ui.Read(Main, "DGV_Parametri.Visible"), Ui.Read(Main, "DGV_Risorse.Visible")})
    End Sub

    <Fact>
    Public Sub An_input_dialog_shows_the_image_values_and_writes_the_confirmed_ones_with_the_group_checksum()
        Assert.True(OpenDialog("AppButton_INGRESSI_1", "Dialog_SetInput"))
        Assert.Equal("25", Ui.Read("Dialog_SetInput", "TB_DelayOn_Input.Text"))
        Assert.Equal("10", Ui.Read("Dialog_SetInput", "TB_DelayOff_Input.Text"))
        ' Config byte 1 sets bit 0; bit 2 is disabled for this input.
        Assert.Equal("True", Ui.Read("Dialog_SetInput", "CB_Bit0.Checked"))
        Assert.Equal("False", Ui.Read("Dialog_SetInput", "CB_Bit2.Enabled"))
        Ui.Write("Dialog_SetInput", "TB_DelayOn_Input.Text", "300")
        Ui.Write("Dialog_SetInput", "CB_Bit1.Checked", True)
        Ui.Click("Dialog_SetInput", "OK_Button")
        ' 300 goes in as 1, 44, high byte first, and checking bit 1 turns the config byte from 1
        ' into 3.
        Assert.True(ToolDomain.Until(Function() Eeprom(0, 5).SequenceEqual(New Byte() {1, 44, 0, 10, 3})))
        ' The group's checksum, taken over bytes 0 to 9, is stored right after them at 0x0A.
        Assert.Equal(Checksum(0, 10), Eeprom(&HA, 2))
        Assert.True(ToolDomain.Until(Function() Value("DelayOn_IN1") = "300"))
    End Sub

    <Fact>
    Public Sub A_value_beyond_the_map_limits_is_not_written()
        Assert.True(OpenDialog("AppButton_INGRESSI_2", "Dialog_SetInput"))
        Ui.Write("Dialog_SetInput", "TB_DelayOff_Input.Text", "601")
        Ui.Click("Dialog_SetInput", "OK_Button")
        ' 601 is one over the maximum of 600 that the box reports; the OK is refused and IN2's
        ' stored delay-off value stays 0, 7.
        Assert.Contains("max=600", Session.Tool.Answer(seconds:=15))
        Assert.Equal(New Byte() {0, 7}, Eeprom(7, 2))
    End Sub

    <Fact>
    Public Sub The_output_dialog_writes_each_relay_function()
        Assert.True(OpenDialog("AppButton_USCITE", "Dialog_SetOutput"))
        ' Index 2 reflects relay 2's image byte, which is 2.
        Assert.Equal("2", Ui.Read("Dialog_SetOutput", "Combo_Sel_2.SelectedIndex"))
        Ui.Write("Dialog_SetOutput", "Combo_Sel_3.SelectedIndex", 6)
        Ui.Click("Dialog_SetOutput", "OK_Button")
        ' Relay 3's byte becomes 6, and the checksum of the three-byte group follows at 0x13.
        Assert.True(ToolDomain.Until(Function() Eeprom(&H10, 3).SequenceEqual(New Byte() {1, 2, 6})))
        Assert.Equal(Checksum(&H10, 3), Eeprom(&H13, 2))
    End Sub

    <Fact>
    Public Sub The_threshold_dialog_refuses_a_value_out_of_range_and_writes_the_confirmed_ones()
        Assert.True(OpenDialog("AppButton_SOGLIE", "Dialog_SetSoglie"))
        Ui.Write("Dialog_SetSoglie", "TB_DelaySogliaW.Text", "700")
        ' Posted rather than handled in place so the message box it raises can be answered; the
        ' refused value is then reset to 0.
        Ui.Post("Dialog_SetSoglie", "TB_DelaySogliaW_Validated", "TB_DelaySogliaW")
        Assert.Equal("Valore oltre il limite (min=0, max=600). Annullato.", Session.Tool.Answer(seconds:=15))
        Assert.True(ToolDomain.Until(Function() Ui.Read("Dialog_SetSoglie", "TB_DelaySogliaW.Text") = "0"))
        Ui.Write("Dialog_SetSoglie", "TB_SogliaAltaW_ON.Text", "500")
        ' No message box follows these in-range values.
        Ui.Handle("Dialog_SetSoglie", "TB_SogliaAltaW_ON_Validated", "TB_SogliaAltaW_ON")
        Ui.Write("Dialog_SetSoglie", "TB_SogliaAltaW_OFF.Text", "400")
        Ui.Handle("Dialog_SetSoglie", "TB_SogliaAltaW_OFF_Validated", "TB_SogliaAltaW_OFF")
        Ui.Click("Dialog_SetSoglie", "OK_Button")
        ' 500 = 0x01F4 and 400 = 0x0190, both stored high byte first; the checksum covers the
        ' whole 22-byte group from 0x20.
        Assert.True(ToolDomain.Until(Function() Eeprom(&H20, 4).SequenceEqual(New Byte() {1, 244, 1, 144})))
        Assert.Equal(Checksum(&H20, 22), Eeprom(&H36, 2))
    End Sub

    <Fact>
    Public Sub An_SMS_text_lands_in_the_image_with_its_placeholders()
        Assert.True(OpenDialog("AppButton_SMS_1", "Dialog_SetSMS"))
        Assert.Equal("IT001E12345678", Ui.Read("Dialog_SetSMS", "Label_POD.Text"))
        Assert.Equal("IN1 ? OUT # POD IT001E12345678/", Ui.Read("Dialog_SetSMS", "RichTextBox_SMS.Text"))
        ' Longer than its 140-byte area once its terminator is added: refused, the dialog stays.
        Ui.Write("Dialog_SetSMS", "RichTextBox_SMS.Text", "ALLARME ? # IT001E12345678 ".PadRight(150, "X"c))
        Ui.Click("Dialog_SetSMS", "OK_Button")
        Assert.Contains("supera la lunghezza", Session.Tool.Answer(seconds:=15))
        Assert.True(Ui.IsOpen("Dialog_SetSMS"))
        Ui.Write("Dialog_SetSMS", "RichTextBox_SMS.Text", "ALLARME ? # IT001E12345678")
        Ui.Click("Dialog_SetSMS", "OK_Button")
        Assert.True(ToolDomain.Until(Function() Not Ui.IsOpen("Dialog_SetSMS")))
        Dim stored = CType(Ui.CallShared(Main, "M_Modo_Editor", "ReadRangeFileMem", CUInt(&H7100), CUInt(&H7100 + 139), "FLASH"), Byte())
        ' The typed ?, # and POD code go back in as their markers, and the rest of the 140-byte
        ' area reads as spaces.
        Assert.Equal("ALLARME >K< >Y< >P<>Z<".PadRight(140), Text.Encoding.ASCII.GetString(stored))
    End Sub

    <Fact>
    Public Sub A_saved_image_opens_again_with_its_changes_and_a_broken_file_is_refused()
        Assert.True(OpenDialog("AppButton_USCITE", "Dialog_SetOutput"))
        Ui.Write("Dialog_SetOutput", "Combo_Sel_1.SelectedIndex", 4)
        Ui.Click("Dialog_SetOutput", "OK_Button")
        Assert.True(ToolDomain.Until(Function() Eeprom(&H10, 1)(0) = 4))
        ' The title read below shows the name part and the revision taken from this file name.
        Dim saved = IO.Path.Combine(Session.Folder, "FLASH_00_BY11250_PROVA_000000_00FFFF_002.hex")
        Assert.Equal("True", Ui.Call(Main, "Salva_Immagine", saved))
        Assert.Equal("BY11250 Config Editor - PROVA rev. 002", Ui.Read(Main, "Text"))
        ' Opening the first image undoes the change in memory, so the next open proves the change
        ' came from the saved file.
        Assert.Equal("True", Ui.Call(Main, "Apri_Immagine", Session.File("immagine.hex", Session.Image())))
        Assert.Equal("True", Ui.Call(Main, "Apri_Immagine", saved))
        Assert.Equal("4", Value("SelModeRel1"))
        Assert.Equal("IT001E12345678", Ui.Cell(Main, "DGV_Risorse", "Testo", 0))
        ' Posted so the error box can be answered; the data record's checksum byte is EB, while
        ' its bytes 03+00+10+00+01+02+00 = 0x16 call for 0xEA.
        Ui.PostShared(Main, "Application_Form", "Apri_Immagine", Session.File("rotto.hex", ":0200000400F00A" & vbCrLf & ":03001000010200EB" & vbCrLf & ":00000001FF" & vbCrLf))
        Assert.Contains("non è un'immagine valida", Session.Tool.Answer(seconds:=15))
        ' The refused file leaves the image that was opened before it in place.
        Assert.Equal("4", Value("SelModeRel1"))
    End Sub

End Class

End Namespace
