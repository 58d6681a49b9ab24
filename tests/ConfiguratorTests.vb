Imports Xunit

Namespace Configurator

''' <summary>
''' BY11250_Config_Editor (002) in config mode with memory control, run as the program runs with
''' /lang=it /mode=config /mc, on a pty pair to the PIC18F bootloader stand-in holding a BY11250.
''' </summary>
Public Class ConfiguratorSession
    Inherits ToolSession
    Public Const Main As String = "Form_Terminal"
    Public ReadOnly Device As New Devices.BootDevice

    Public Sub New()
        MyBase.New("BY11250_Config_Editor", "/dev/ttyUSB18", "/lang=it", "/mode=config", "/mc")
        ' Seeds flash and EEPROM before the line is served, so the first connection reads
        ' identity, POD text and SMS template from these bytes.
        Put(Device.Flash, &H7F0, &H45, &H23, 1, 0, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, 0, 42, &H2B, &HF2, &H2B, &HF2, 1, 2, 3, 15, 12, 26, 0, 7, 1, 4)
        Put(Device.Flash, &H7000, Text.Encoding.ASCII.GetBytes("IT001E12345678  "))
        Put(Device.Flash, &H7100, Text.Encoding.ASCII.GetBytes("IN1 >K< OUT >Y< POD >P<>Z<".PadRight(140)))
        ' EEPROM bytes 10 to 12 hold 1, 2, 0 for the output dialog, which shows 2 from address 11,
        ' and leave 13 and 14 for the checksum the test computes.
        Put(Device.Eeprom, 0, 0, 25, 0, 10, 1, 0, 5, 0, 7, 0)
        Put(Device.Eeprom, &H10, 1, 2, 0)
        ' New Byte(21) has 22 elements in VB, so addresses 20 to 35 are set to zero.
        Put(Device.Eeprom, &H20, New Byte(21) {})
        Line.Serve(AddressOf Device.Run)
        ' The wait covers the main form and its filled button panel, since tests press those
        ' buttons.
        ToolDomain.Until(Function() Ui.IsOpen(Main) AndAlso Ui.Read(Main, "Panel_Pulsanti.Controls.Count") <> "0")
    End Sub

    ''' <summary>
    ''' Writes consecutive addresses from address on, overwriting what was there; with no bytes
    ''' nothing changes.
    ''' </summary>
    Public Shared Sub Put(memory As Dictionary(Of Integer, Byte), address As Integer, ParamArray bytes As Byte())
        For i = 0 To bytes.Length - 1
            memory(address + i) = bytes(i)
        Next
    End Sub

    Public Function Connected() As Boolean
        Return Ui.ReadShared("M_Modo_Configuratore", "F_Device_Connesso") = "True"
    End Function

    ''' <summary>Connected, the last operation over and the poll answered.</summary>
    Public Function Idle() As Boolean
        ' Idle needs all five at once: connected, buttons enabled, the connected status, not busy,
        ' and no message box open.
        Return Connected() AndAlso Ui.Read(Main, "Panel_Pulsanti.Enabled") = "True" AndAlso Status() = "Dispositivo connesso" AndAlso
            Ui.ReadShared("M_Modo_Configuratore", "F_Busy") = "False" AndAlso Ui.MessageText() Is Nothing
    End Function

    ''' <summary>Connects through the port box and the Connetti button, as a person does, and waits until the program is idle.</summary>
    Public Sub Connect()
        ' InBootloader is set first, so a device silenced by an earlier test answers. If an
        ' attempt is still running, its button reads Disconnetti and is clicked to stop it before
        ' reconnecting.
        If Not Connected() Then
            Device.InBootloader = True
            If Ui.Read(Main, "ConnettiToolStripButton.Text") = "Disconnetti" Then Ui.Click(Main, "ConnettiToolStripButton")
            ToolDomain.Until(Function() Ui.Read(Main, "ConnettiToolStripButton.Text") = "Connetti")
            Ui.Write(Main, "Combo_SelCOM.Text", Line.Link)
            Ui.Click(Main, "ConnettiToolStripButton")
        End If
        ' Idle is checked twice 300 ms apart, so a short pause between two steps of an operation
        ' is not mistaken for the end; the limit is 60.
        Assert.True(ToolDomain.Until(Function()
                                         If Not Idle() Then Return False
                                         Threading.Thread.Sleep(300)
                                         Return Idle()
                                     End Function, 60))
    End Sub

    Public Function Status() As String
        Return Ui.ReadShared("M_Modo_Configuratore", "Status_Message.Text")
    End Function

End Class

''' <summary>
''' Both classes in this collection share one session and, as an xUnit collection, run one test at a
''' time, since there is one port and one device.
''' </summary>
<CollectionDefinition("Configurator")>
Public Class ConfiguratorCollection
    Implements ICollectionFixture(Of ConfiguratorSession)
End Class

<Collection("Configurator")>
Public Class ConfiguratorTests

    Private ReadOnly Session As ConfiguratorSession
    Private ReadOnly Ui As Agent
    Private ReadOnly Device As Devices.BootDevice
    Private Const Main As String = ConfiguratorSession.Main

    ''' <summary>
    ''' xUnit builds a new instance per test, so Connect runs before every test and reconnects after
    ''' tests that disconnect.
    ''' </summary>
    Public Sub New(session As ConfiguratorSession)
        Me.Session = session
        Ui = session.Ui
        Device = session.Device
        session.Connect()
    End Sub

    <Fact>
    Public Sub Connecting_reads_the_device_identity_and_information_and_the_poll_keeps_the_status()
        Dim info = Ui.Read(Main, "TextBox_DeviceInfo.Text")
        Assert.Contains("[PIC18F26K22]", info)
        Assert.Contains("True BootVersion_Major = " & vbTab & "2", info)
        Assert.Contains("Serial Number = " & vbTab & vbTab & "74565", info)
        Assert.Contains("Native Product ID = " & vbTab & vbTab & "11250", info)
        Assert.Contains("Model = " & vbTab & vbTab & vbTab & "1", info)
        Assert.Contains("Date = " & vbTab & vbTab & vbTab & "15.12.2026", info)
        Assert.True(ToolDomain.Until(Function() Session.Status() = "Dispositivo connesso"))
        Assert.Equal("DarkRed", Ui.ReadShared("M_Modo_Configuratore", "Led_ERR.BackColor.Name"))
    End Sub

    <Fact>
    Public Sub A_parameter_dialog_reads_the_device_and_writes_the_confirmed_values_with_the_checksum()
        Ui.Press(Main, "AppButton_USCITE")
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen("Dialog_SetOutput"), 30))
        ' Index 2 comes from EEPROM address 11, seeded with 2.
        Assert.Equal("2", Ui.Read("Dialog_SetOutput", "Combo_Sel_2.SelectedIndex"))
        Ui.Write("Dialog_SetOutput", "Combo_Sel_2.SelectedIndex", 7)
        Ui.Click("Dialog_SetOutput", "OK_Button")
        ' Connect waits until the program is idle again, so the dialog's writes have finished
        ' before the device is checked.
        Session.Connect()
        Assert.Equal(CByte(7), Device.Eeprom(&H11))
        ' The checksum is the 16-bit sum of bytes 10 to 12 XOR FFFF, stored high byte first. For
        ' 1, 7, 0 the sum is 8, giving FFF7: FF at 13 and F7 at 14.
        Dim sum = (Enumerable.Range(&H10, 3).Sum(Function(a) CInt(Device.Eeprom(a))) And &HFFFF) Xor &HFFFF
        Assert.Equal({CByte(sum >> 8), CByte(sum And &HFF)}, {Device.Eeprom(&H13), Device.Eeprom(&H14)})
    End Sub

    <Fact>
    Public Sub An_SMS_text_is_written_into_the_device_flash_and_verified()
        Ui.Press(Main, "AppButton_SMS_2")
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen("Dialog_SetSMS"), 30))
        ' The label shows the flash text at 7000 without its trailing spaces.
        Assert.Equal("IT001E12345678", Ui.Read("Dialog_SetSMS", "Label_POD.Text"))
        Ui.Write("Dialog_SetSMS", "RichTextBox_SMS.Text", "FINE IT001E12345678")
        Ui.Click("Dialog_SetSMS", "OK_Button")
        Assert.True(ToolDomain.Until(Function() Not Ui.IsOpen("Dialog_SetSMS"), 60))
        Session.Connect()
        Dim stored = Text.Encoding.ASCII.GetString(Enumerable.Range(&H7200, 140).Select(Function(a) Device.Flash(a)).ToArray())
        ' The typed POD text is stored as the >P< marker, and the result fills all 140 bytes at
        ' 7200.
        Assert.Equal("FINE >P<>E<".PadRight(140), stored)
        ' The template at 7100 keeps its first byte, so only the second SMS area was written.
        Assert.Equal(CByte(&H49), Device.Flash(&H7100))
    End Sub

    <Fact>
    Public Sub A_silent_device_is_given_up_when_the_connection_is_cancelled()
        ' Disconnects first, so the next click starts a connection to a device that no longer
        ' answers.
        Ui.Click(Main, "ConnettiToolStripButton")
        Assert.True(ToolDomain.Until(Function() Ui.Read(Main, "ConnettiToolStripButton.Text") = "Connetti"))
        Device.InBootloader = False
        Ui.Click(Main, "ConnettiToolStripButton")
        ' The sync flag turning "True" shows the attempt is running; clicking again during it
        ' cancels.
        Assert.True(ToolDomain.Until(Function() Ui.ReadShared("M_Modo_Configuratore", "F_INIT_SYNC") = "True", 30))
        Ui.Click(Main, "ConnettiToolStripButton")
        Assert.True(ToolDomain.Until(Function() Session.Status() = "Connessione con il dispositivo interrotta"))
        ' Cancelling closes the serial port as well as clearing the connected flag.
        Assert.Equal("False", Ui.ReadShared("M_Modo_Configuratore", "_serialPort.IsOpen"))
        Assert.False(Session.Connected())
    End Sub

    <Fact>
    Public Sub The_poll_notices_a_lost_device()
        Device.InBootloader = False
        ' The poll notices the silence and reports it in a box; the status and flag are checked
        ' after answering.
        Assert.Equal("La connessione con il dispositivo è stata persa.", Session.Answer())
        Assert.Equal("Connessione con il dispositivo interrotta", Session.Status())
        Assert.False(Session.Connected())
    End Sub

End Class

''' <summary>MemoryControl_Form, opened with /mc once the device is connected.</summary>
<Collection("Configurator")>
Public Class MemoryControlTests

    Private ReadOnly Session As ConfiguratorSession
    Private ReadOnly Ui As Agent
    Private ReadOnly Device As Devices.BootDevice
    Private Const Memory As String = "MemoryControl_Form"

    Public Sub New(session As ConfiguratorSession)
        Me.Session = session
        Ui = session.Ui
        Device = session.Device
        session.Connect()
        ' With /mc the memory form opens once the device is connected, and each test waits for it.
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen(Memory)))
    End Sub

    ''' <summary>Brings the memory's tab to the front, as a click on its header does.</summary>
    Private Sub Tab(area As String)
        ' The FLASH tab is index 1; any other area name selects index 2.
        Ui.Write(Memory, "TabControl1_MemoryControl.SelectedIndex", If(area = "FLASH", 1, 2))
    End Sub

    ''' <summary>
    ''' Manual is checked before the boxes are written and the absolute window last, so the window
    ''' shows absolute addresses for the typed range.
    ''' </summary>
    Private Sub Range(area As String, start As String, [end] As String)
        Tab(area)
        Ui.Write(Memory, "RadioButton_" & area & "_AddressRange_Manual.Checked", True)
        Ui.Write(Memory, "TextBox_" & area & "_StartAddress.Text", start)
        Ui.Write(Memory, "TextBox_" & area & "_EndAddress.Text", [end])
        Ui.Write(Memory, "RadioButton_" & area & "_WindowAbsAddress.Checked", True)
    End Sub

    Private Function Window(area As String) As String
        Return Ui.Read(Memory, "RichTextBox_" & area & "_Device.Text")
    End Function

    ''' <summary>Takes the window's range for writing, as the Auto option does.</summary>
    Private Sub Auto(area As String)
        ' Manual is checked first so that checking Auto is a real change: a radio button raises
        ' CheckedChanged only when its state changes.
        Ui.Write(Memory, "RadioButton_" & area & "_AddressRange_Manual.Checked", True)
        Ui.Write(Memory, "RadioButton_" & area & "_AddessRange_Auto.Checked", True)
    End Sub

    <Fact>
    Public Sub A_flash_read_is_shown_and_dumped_and_verify_tells_a_changed_device()
        Assert.Contains("Serial Number = " & vbTab & vbTab & "74565", Ui.Read(Memory, "RichTextBox_DeviceInfo.Text"))
        ' An address pasted with a letter that is no hex digit keeps the window relative.
        Tab("FLASH")
        Ui.Write(Memory, "RadioButton_FLASH_WindowRelAddress.Checked", True)
        ' With G in the end address the absolute option stays unchecked, even though Range checks
        ' it last.
        Range("FLASH", "007000", "0070G0")
        Assert.Equal("False", Ui.Read(Memory, "RadioButton_FLASH_WindowAbsAddress.Checked"))
        Range("FLASH", "007000", "00701F")
        ' Data without addresses, taken while an address box is empty, is shown as it is.
        Ui.Write(Memory, "TextBox_FLASH_StartAddress.Text", "")
        ' The start address box was just emptied, so FromInput shows this data as typed, without
        ' addresses.
        Ui.Write(Memory, "RichTextBox_FLASH_InputOutput.Text", "49 54")
        Ui.Click(Memory, "Button_FLASH_FromInput")
        Assert.Equal("49 54", Window("FLASH"))
        Range("FLASH", "007000", "00701F")
        Ui.Click(Memory, "Button_FLASH_RangeRead")
        Assert.True(ToolDomain.Until(Function() Window("FLASH").StartsWith("007000 49 54 30 30 31 45"), 30))
        Dim dump = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(MemoryControlTests).Assembly.Location), "OUTS", "FLASH_Temp_Block.txt")
        ' The dump's CR characters are removed, because the window's lines are separated by LF
        ' alone.
        Assert.Equal(Window("FLASH"), IO.File.ReadAllText(dump).Replace(vbCr, ""))
        Ui.Click(Memory, "Button_FLASH_RangeVerify")
        Assert.Equal("Verified OK !", Session.Answer())
        ' Changing one device byte behind the program makes the next verify fail; the seeded value
        ' is then put back for later tests.
        Device.Flash(&H7005) = 0
        Ui.Click(Memory, "Button_FLASH_RangeVerify")
        Assert.NotEqual("Verified OK !", Session.Answer())
        Device.Flash(&H7005) = &H45
    End Sub

    <Fact>
    Public Sub Flash_fill_erase_and_write_change_the_device_range_only()
        Range("FLASH", "007040", "00707F")
        Ui.Write(Memory, "TextBox_FLASH_FillValue.Text", "AA")
        Ui.Click(Memory, "Button_FLASH_RangeFill")
        ' The fill gives two boxes: the first is answered by default, and the second carries the
        ' result.
        Session.Answer()
        Assert.Equal("Memory Range Filled OK !", Session.Answer())
        Assert.All(Enumerable.Range(&H7040, 64), Sub(a) Assert.Equal(CByte(&HAA), Device.Flash(a)))
        Ui.Click(Memory, "Button_FLASH_RangeErase")
        Session.Answer()
        Assert.Equal("Memory Range Erased OK !", Session.Answer())
        ' Erased bytes must be either absent from the map or FF.
        Assert.False(Enumerable.Range(&H7040, 64).Any(Function(a) Device.Flash.ContainsKey(a) AndAlso Device.Flash(a) <> &HFF))
        Assert.True(ToolDomain.Until(Function() Window("FLASH").StartsWith("007040 FF FF")))
        Auto("FLASH")
        ' Each " FF" becomes " 5A"; the address at the start of each line has no leading space and
        ' is left alone.
        Ui.Write(Memory, "RichTextBox_FLASH_Device.Text", Window("FLASH").Replace(" FF", " 5A"))
        Ui.Click(Memory, "Button_FLASH_RangeWrite")
        Assert.Equal("Memory Range Written OK !", Session.Answer())
        Assert.All(Enumerable.Range(&H7040, 64), Sub(a) Assert.Equal(CByte(&H5A), Device.Flash(a)))
        ' 7000 lies outside the range and keeps its seeded byte.
        Assert.Equal(CByte(&H49), Device.Flash(&H7000))
        ' A PIC18F4520 (ID 132, as connecting to one loads it) writes its 64-byte erase block in two
        ' 32-byte chunks: the second keeps its own bytes.
        Ui.CallShared(ConfiguratorSession.Main, "List_CPU", "Set_CPU", "132")
        Ui.CallShared(ConfiguratorSession.Main, "M_Modo_Configuratore", "Setup_CPU_Spec")
        ' Set on the device only, so the program's window does not know this byte.
        Device.Flash(&H7070) = &H12
        ' Only the window's first line is kept, with its bytes turned to 77, so Auto takes just
        ' that line's range.
        Ui.Write(Memory, "RichTextBox_FLASH_Device.Text", Window("FLASH").Split(CChar(vbLf))(0).Replace(" 5A", " 77"))
        Auto("FLASH")
        Ui.Click(Memory, "Button_FLASH_RangeWrite")
        Assert.Equal("Memory Range Written OK !", Session.Answer())
        ' CPU 674 is restored before the assertions, so later tests run with the CPU the device
        ' was connected as.
        Ui.CallShared(ConfiguratorSession.Main, "List_CPU", "Set_CPU", "674")
        Ui.CallShared(ConfiguratorSession.Main, "M_Modo_Configuratore", "Setup_CPU_Spec")
        ' 7040 was rewritten, 7050 kept its earlier 5A, and 7070 kept the byte set behind the
        ' program.
        Assert.Equal(New Byte() {&H77, &H5A, &H12}, {Device.Flash(&H7040), Device.Flash(&H7050), Device.Flash(&H7070)})
    End Sub

    <Fact>
    Public Sub The_EEPROM_reads_its_full_range_and_fills_a_part_of_it()
        Tab("EEPROM")
        Ui.Click(Memory, "Button_EEPROM_DMFullRange")
        Ui.Click(Memory, "Button_EEPROM_RangeRead")
        Assert.True(ToolDomain.Until(Function() Window("EEPROM").Contains("000010 01 "), 30))
        ' The full-range read shows 64 lines.
        Assert.Equal(64, Window("EEPROM").Split(CChar(vbLf)).Length)
        Range("EEPROM", "000040", "00004F")
        Ui.Write(Memory, "TextBox_EEPROM_FillValue.Text", "33")
        Ui.Click(Memory, "Button_EEPROM_RangeFill")
        Session.Answer()
        Assert.Equal("Memory Range Filled OK !", Session.Answer())
        Assert.All(Enumerable.Range(&H40, 16), Sub(a) Assert.Equal(CByte(&H33), Device.Eeprom(a)))
        ' Address 50 was never seeded, so no key there shows the fill stopped at 4F.
        Assert.False(Device.Eeprom.ContainsKey(&H50))
    End Sub

    <Fact>
    Public Sub A_HEX_file_opens_into_a_tab_is_written_to_the_device_and_the_tab_saves_to_a_file()
        ' HEX addresses from F00000 up land in EEPROM, so F00060 is EEPROM address 60.
        Dim image As New SortedDictionary(Of Integer, Byte) From {{&HF00060, &H11}, {&HF00061, &H22}, {&HF00062, &H33}}
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName() & ".hex")
        IO.File.WriteAllText(file, Boot.BootPackage.IntelHex(image))
        Range("EEPROM", "000060", "00006F")
        Ui.Click(Memory, "ApriToolStripButton_EEPROM")
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen("DialogForm")))
        Ui.Write(Memory, "OpenFileDialog1.fileNameComboBox.Text", file)
        Ui.Click(Memory, "OpenFileDialog1.openSaveButton")
        ' The tab shows the file's bytes at 60 to 62; bytes the file does not hold are marked
        ' "--".
        Assert.True(ToolDomain.Until(Function() Ui.Read(Memory, "RichTextBox_EEPROM_InputOutput.Text").StartsWith("000060 11 22 33 --")))
        Ui.Click(Memory, "Button_EEPROM_FromInput")
        Auto("EEPROM")
        Ui.Click(Memory, "Button_EEPROM_RangeWrite")
        Assert.Equal("Memory Range Written OK !", Session.Answer())
        Assert.Equal(New Byte() {&H11, &H22, &H33}, {Device.Eeprom(&H60), Device.Eeprom(&H61), Device.Eeprom(&H62)})
        Ui.Click(Memory, "SalvaToolStripButton_EEPROM")
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen("DialogForm")))
        Ui.Click(Memory, "SaveFileDialog1.openSaveButton")
        Assert.True(ToolDomain.Until(Function() Not Ui.IsOpen("DialogForm")))
        Dim saved = Ui.Read(Memory, "SaveFileDialog1.FileName")
        Assert.True(ToolDomain.Until(Function() IO.File.Exists(saved)))
        ' This is an Intel HEX data record: 03 bytes, address 0060, type 00, then 11 22 33.
        Assert.Contains(":03006000112233", IO.File.ReadAllText(saved))
    End Sub

    <Fact>
    Public Sub Exit_leaves_the_bootloader_and_the_device_goes_silent()
        Tab("FLASH")
        Ui.Click(Memory, "Button_FLASH_Exit")
        ' After Exit the device leaves the bootloader; the poll then loses it and reports so.
        Assert.True(ToolDomain.Until(Function() Not Device.InBootloader, 30))
        Assert.Equal("La connessione con il dispositivo è stata persa.", Session.Answer())
    End Sub

End Class

''' <summary>The frames the configurator sends: 0F 0F, payload and checksum with 05 escapes, 04.</summary>
Public Class FramingTests

    ''' <summary>
    ''' Each payload is expected framed between 0F 0F and 04. The checksum is the byte that brings
    ''' the payload's sum to zero modulo 256: 1+2+15+4+5 = 27 gives 229. Any byte 0F, 04 or 05, the
    ''' checksum 05 included, is preceded by 05.
    ''' </summary>
    <Theory>
    <InlineData(New Byte() {0, 2}, New Byte() {15, 15, 0, 2, 254, 4})>
    <InlineData(New Byte() {1, 2, 15, 4, 5}, New Byte() {15, 15, 1, 2, 5, 15, 5, 4, 5, 5, 229, 4})>
    <InlineData(New Byte() {251}, New Byte() {15, 15, 251, 5, 5, 4})>
    Public Sub Payload_and_checksum_are_escaped_between_the_header_and_the_end(payload As Byte(), frame As Byte())
        Assert.Equal(frame, CType(BY11250_Config_Editor.M_Modo_Configuratore.BuildTxPacket(payload), Byte()))
    End Sub

End Class

End Namespace
