Imports Xunit

Namespace Boot

''' <summary>BOOT_18F (001) run as the program runs, on a pty pair to the PIC18F bootloader stand-in.</summary>
Public Class BootSession
    Inherits ToolSession
    Public Const Main As String = "Form_Boot_18F"
    ''' <summary>
    ''' The device's flash, data EEPROM and I2C EEPROM are separate address-to-byte maps. The tests
    ''' set and read them directly, so an assertion checks what reached the device rather than what
    ''' a window shows.
    ''' </summary>
    Public ReadOnly Device As New Devices.BootDevice
    ''' <summary>
    ''' Each session gets a new random folder under the temp path, so package files from PackageFile
    ''' never meet those of another run.
    ''' </summary>
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    ''' <summary>
    ''' The device holds the version 1 images before the line is served, so the program's first
    ''' exchange already finds a filled device. The wait for the main form is not asserted, so a
    ''' slow start shows up in the first test's own waits.
    ''' </summary>
    Public Sub New()
        MyBase.New("BOOT_18F", "/dev/ttyUSB17")
        IO.Directory.CreateDirectory(Folder)
        Device.LoadHex(IntelHex(CpuImage(1)))
        ' With True the image goes to the I2C EEPROM, as Reload and the I2CEeprom assertions read
        ' it back.
        Device.LoadHex(IntelHex(I2CImage(1)), True)
        Line.Serve(AddressOf Device.Run)
        ToolDomain.Until(Function() Ui.IsOpen(Main))
    End Sub

    ''' <summary>Writes a package of the given application version and returns its path.</summary>
    Public Function PackageFile(version As Byte, Optional packVersion As String = "01") As String
        ' Concatenating a Byte writes it in decimal, so version 2 with the default gives a name
        ' ending "_v2_01.xml". packVersion goes into both the name and the package, and "02" is
        ' how a test asks for a format the program refuses.
        Dim path = IO.Path.Combine(Folder, "BY11250_v" & version & "_" & packVersion & ".xml")
        IO.File.WriteAllText(path, Package(IntelHex(CpuImage(version)), IntelHex(I2CImage(version)), Line.Link, packVersion))
        Return path
    End Function

    ''' <summary>Opens a package through the file picture and its dialog, as a person does.</summary>
    Public Sub Open(path As String)
        ' CloseAll posts this same handler to close an open package, and every Open in these tests
        ' runs with no package open.
        Ui.Post(Main, "File_PictureBox_Click", "File_PictureBox")
        ' The file name can only be typed once the dialog window exists, hence the wait before
        ' writing the combo box.
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen("DialogForm")))
        Ui.Write(Main, "OpenFileDialog1.fileNameComboBox.Text", path)
        Ui.Click(Main, "OpenFileDialog1.openSaveButton")
    End Sub

    ''' <summary>The start of the note the updater gives when device and package hold the same release.</summary>
    Public Const Same As String = "The update file is the same as in the device"

    ''' <summary>
    ''' This label is the completion signal that every wait here polls, so its exact English texts
    ''' are part of each assertion.
    ''' </summary>
    Public Function Status() As String
        Return Ui.Read(Main, "LB_DeviceStatus.Text")
    End Function

    ''' <summary>Powers the device up again holding the given application version.</summary>
    Public Sub Reload(version As Byte)
        ' Clear empties all three maps, so no byte from an earlier test survives. The two top
        ' flash bytes are then put back, because Clear removes them with the rest. InBootloader is
        ' set last, so a device left silent by GO or by the lost-connection test answers again.
        Device.Flash.Clear()
        Device.Eeprom.Clear()
        Device.I2CEeprom.Clear()
        Device.Flash(&H3FFFFE) = &H40
        Device.Flash(&H3FFFFF) = &H54
        Device.LoadHex(IntelHex(CpuImage(version)))
        Device.LoadHex(IntelHex(I2CImage(version)), True)
        Device.InBootloader = True
    End Sub

    ''' <summary>Disconnects and closes the open package, if any.</summary>
    Public Sub CloseAll()
        ' Shared flags come back as text, hence the comparisons with "True" and "". Disconnecting
        ' comes before closing the package, and each step is awaited before the next.
        If Ui.ReadShared("DichiarazioniPubbliche", "F_Device_Connesso") = "True" Then
            Ui.Post(Main, "TSMI_CPU_Disconnect_Click", "TSMI_CPU_Disconnect")
            Assert.True(ToolDomain.Until(Function() Status() = "Device disconnected."))
        End If
        If Ui.ReadShared("DichiarazioniPubbliche", "NomeFileXML") <> "" Then
            ' With a package open, the same picture click closes it; the wait is on the shared
            ' file name becoming empty.
            Ui.Post(Main, "File_PictureBox_Click", "File_PictureBox")
            Assert.True(ToolDomain.Until(Function() Ui.ReadShared("DichiarazioniPubbliche", "NomeFileXML") = ""))
        End If
    End Sub

    ''' <summary>Opens a package, picks an update mode by its button and connects, answering as a person would.</summary>
    Public Sub Connect(version As Byte, Optional mode As String = "RB_ProgMem_DataMem_I2C", Optional backup As Boolean = False)
        ' Connect starts with nothing open, so no package or connection left by a previous test
        ' carries over.
        CloseAll()
        Open(PackageFile(version))
        ' The open message box's text is passed as the failure text, so an error box appearing in
        ' place of the mode form shows in the report.
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen("Form_SceltaUpdate")), Ui.MessageText())
        Ui.Write("Form_SceltaUpdate", mode & ".Checked", True)
        Ui.Click("Form_SceltaUpdate", "BTN_Ok")
        Assert.True(ToolDomain.Until(Function() Status() = "Device disconnected."), Ui.MessageText())
        ' A mouse press on the device picture starts the connection; what follows is a run of
        ' message boxes.
        Ui.Mouse(Main, "Device_CPU_Picture")
        ' Each box before the backup question must be a "continue" confirmation or the
        ' same-release note, and is answered with button 0. The backup question ends the loop with
        ' 0 to back up or 1 to skip. Any other text fails with that text, and a box not arriving
        ' within the wait fails with "no message box".
        Do
            Assert.True(ToolDomain.Until(Function() Ui.MessageText() IsNot Nothing, 30), "no message box")
            Dim text = Ui.MessageText()
            If text.StartsWith("Do you want to back up") Then
                Answer(If(backup, 0, 1))
                Exit Do
            End If
            Assert.True(text.Contains("Are you sure you want to continue") OrElse text.StartsWith(Same), text)
            Answer(0)
        Loop
    End Sub

    ''' <summary>Waits for an operation to end with one of the statuses given.</summary>
    Public ReadOnly Said As New List(Of String)

    ''' <summary>
    ''' Polls every 100 ms for up to 120 seconds. Every message box met on the way is recorded in
    ''' Said and answered with button 0, so tests can assert on the exact messages one operation
    ''' produced. Said is cleared first and so holds only the latest call's messages. On timeout the
    ''' current status is returned, not a failure, so the caller's Assert.Equal shows the status
    ''' that stood.
    ''' </summary>
    Public Function Until(ParamArray statuses As String()) As String
        Said.Clear()
        Dim limit = DateTime.Now.AddSeconds(120)
        While DateTime.Now < limit
            If statuses.Contains(Status()) Then Return Status()
            Dim text = Ui.MessageText()
            If text IsNot Nothing Then
                Said.Add(text)
                Answer(0)
            End If
            Threading.Thread.Sleep(100)
        End While
        Return Status()
    End Function

End Class

''' <summary>
''' All tests share one BootSession through IClassFixture, and xUnit does not fix their order. So
''' each test that depends on the device's contents starts with Reload, and each that opens a
''' package starts with CloseAll or Connect.
''' </summary>
Public Class BootTests
    Implements IClassFixture(Of BootSession)

    Private ReadOnly S As BootSession
    Private Const Main As String = BootSession.Main

    Public Sub New(session As BootSession)
        S = session
    End Sub

    <Fact>
    Public Sub A_package_opens_the_mode_is_chosen_and_the_device_is_read_and_compared()
        ' The device holds version 1 and the package version 2, so reading the device reports a
        ' different version before the backup question. Here the answers are given by hand instead
        ' of through Connect, to check each text.
        S.Reload(1)
        S.CloseAll()
        S.Open(S.PackageFile(2))
        Assert.True(ToolDomain.Until(Function() S.Ui.IsOpen("Form_SceltaUpdate")), S.Ui.MessageText())
        ' The first mode is checked by default; Connect's default mode relies on the same.
        Assert.Equal("True", S.Ui.Read("Form_SceltaUpdate", "RB_ProgMem_DataMem_I2C.Checked"))
        S.Ui.Click("Form_SceltaUpdate", "BTN_Ok")
        Assert.True(ToolDomain.Until(Function() S.Status() = "Device disconnected."))
        S.Ui.Mouse(Main, "Device_CPU_Picture")
        ' Answer returns the text of the box it answered, which is how the two messages are
        ' compared.
        Assert.Contains("The Version of the application in the device is different (1)", S.Answer(0))
        Assert.Equal("Do you want to back up the device? (highly recommended)", S.Answer(1))
        Assert.True(ToolDomain.Until(Function() S.Status() = "Device ready."))
        Assert.Equal("12345", S.Ui.Cell(Main, "DGrid_Device", "AppInfo_Value", 0))
        ' Built on the 15th: a day above 12 is a day on any culture.
        For Each grid In {"DGrid_File", "DGrid_Device"}
            Assert.Equal("Date", S.Ui.Cell(Main, grid, "AppInfo_Text", 6))
            Assert.Equal(Format(New Date(2024, 6, 15), "d"), S.Ui.Cell(Main, grid, "AppInfo_Value", 6))
        Next
    End Sub

    ''' <summary>
    ''' Each row gives a mode, whether program memory, data memory and I2C EEPROM should change, and
    ''' the "is different" text the verify after the update should report. In the two CPU modes that
    ''' keep data memory, the EEPROM byte stays 01 against the package's 02 and is reported at
    ''' F00000.
    ''' </summary>
    <Theory>
    <InlineData("RB_ProgMem_DataMem_I2C", True, True, True, "")>
    <InlineData("RB_ProgMem_I2C", True, False, True, "CPU Memory is different: [F00000: 02 - 01].")>
    <InlineData("RB_ProgMem", True, False, False, "CPU Memory is different: [F00000: 02 - 01].")>
    <InlineData("RB_I2C", False, False, True, "")>
    <InlineData("RB_NOI2C", True, True, False, "")>
    Public Sub Each_update_mode_writes_what_it_says_verifies_and_reloads_the_device(mode As String, program As Boolean, data As Boolean, i2c As Boolean, difference As String)
        S.Reload(1)
        ' Device at version 1 and package at version 2, so each byte a mode writes turns from 1 to
        ' 2 and each it skips stays 1.
        S.Connect(2, mode)
        S.Ui.Post(Main, "TSMI_CPU_Update_Click", "TSMI_CPU_Update")
        ' The verify after the update compares the whole CPU memory, the data memory kept included.
        Dim result = S.Until("Update succesfully finished.", "Update operation failed.")
        ' An expected difference means the update ends as failed even though its writes took
        ' place.
        Assert.Equal(If(difference = "", "Update succesfully finished.", "Update operation failed."), result)
        Assert.Equal("True", S.Ui.Read(Main, "TSB_Backup.Enabled"))
        ' Only the messages containing " is different: " are kept, joined with "|"; with none the
        ' result is the empty string the passing rows expect.
        Assert.Equal(difference, String.Join("|", S.Said.Where(Function(m) m.Contains(" is different: "))))
        Assert.Equal(CByte(If(program, 2, 1)), S.Device.Flash(&HF09))
        ' Address 5 is expected to read 7*5 plus the version: 37 when program memory was written,
        ' 36 when it was kept.
        Assert.Equal(CByte(If(program, 7 * 5 + 2, 7 * 5 + 1)), S.Device.Flash(5))
        Assert.Equal(CByte(If(data, 2, 1)), S.Device.Eeprom(0))
        Assert.Equal(CByte(If(i2c, 2, 1)), S.Device.I2CEeprom(3))
        Assert.Equal(CByte(If(i2c, &H11, &H10)), S.Device.I2CEeprom(&HF0))
    End Sub

    <Fact>
    Public Sub Verify_all_compares_device_and_package_and_says_where_they_differ()
        S.Reload(1)
        S.Connect(2)
        S.Ui.Post(Main, "TSMI_CPU_VerifyAll_Click", "TSMI_CPU_VerifyAll")
        Assert.Equal("Verify operation failed.", S.Until("Verify succesfully finished.", "Verify operation failed."))
        ' Each differing memory is reported with an address, then the package byte and the device
        ' byte: 02 - 01, since the package is version 2 and the device version 1.
        Assert.Equal({"CPU Memory is different: [000000: 02 - 01].", "Extended Memory is different: [000003: 02 - 01]."}, S.Said)
        ' With both at version 2 the verify passes and no box is shown, so Said stays empty.
        S.Reload(2)
        S.Connect(2)
        S.Ui.Post(Main, "TSMI_CPU_VerifyAll_Click", "TSMI_CPU_VerifyAll")
        Assert.Equal("Verify succesfully finished.", S.Until("Verify succesfully finished.", "Verify operation failed."))
        Assert.Empty(S.Said)
    End Sub

    <Fact>
    Public Sub Backup_reads_the_device_into_a_package_and_HEX_exports()
        S.Reload(1)
        ' backup:=True answers 0 to the backup question, and the save dialog is then awaited for
        ' up to 60.
        S.Connect(2, backup:=True)
        Assert.True(ToolDomain.Until(Function() S.Ui.IsOpen("DialogForm"), 60))
        S.Ui.Click(Main, "SaveFileDialog1.openSaveButton")
        Assert.Equal("Backup succesfully finished.", S.Until("Backup succesfully finished.", "Backup aborted."))
        ' The program's shared name of the written package is read to find the backup file.
        Dim saved = S.Ui.ReadShared("DichiarazioniPubbliche", "NomeFileXMLOut")
        Assert.StartsWith("BP01_B0200_11250_001_001_002_", IO.Path.GetFileName(saved))
        Assert.Contains("FW_Backups", saved)
        Dim backup = IO.File.ReadAllText(saved)
        ' Line index 1 of the version 1 I2C HEX appearing in the backup shows the backup was read
        ' from the device, because the package holds version 2.
        Assert.Contains(IntelHex(I2CImage(1)).Split({vbCrLf}, StringSplitOptions.None)(1), backup)
        Assert.Contains("<BootAdrRangeLow>000000</BootAdrRangeLow>", backup)
        Assert.Contains("<BootAdrRangeHigh>0003FF</BootAdrRangeHigh>", backup)
        ' The HEX exports are expected beside the test assembly, in its HEX folder.
        Dim folder = IO.Path.GetDirectoryName(GetType(BootTests).Assembly.Location)
        Assert.True(IO.File.Exists(IO.Path.Combine(folder, "HEX", "CPU_EXPORT_HEX.hex")))
        Assert.True(IO.File.Exists(IO.Path.Combine(folder, "HEX", "I2CEE_EXPORT_HEX.hex")))
        ' A second backup at once writes the same exports again and packs them.
        S.Ui.Post(Main, "TSMI_CPU_Backup_Click", "TSMI_CPU_Backup")
        ' A second backup first asks whether to repeat it, answered with button 0.
        Assert.Equal("Do you want to repeat the backup operation ?", S.Answer(0))
        Assert.True(ToolDomain.Until(Function() S.Ui.IsOpen("DialogForm"), 60), S.Status())
        S.Ui.Click(Main, "SaveFileDialog1.openSaveButton")
        Assert.Equal("Backup succesfully finished.", S.Until("Backup succesfully finished.", "Backup aborted."))
    End Sub

    <Fact>
    Public Sub GO_leaves_the_bootloader_and_disconnects()
        ' Device and package hold the same release, so Connect meets the Same note and answers it
        ' before connecting.
        S.Reload(2)
        S.Connect(2)
        S.Ui.Post(Main, "TSMI_CPU_Go_Click", "TSMI_CPU_Go")
        Assert.True(ToolDomain.Until(Function() S.Status() = "Device disconnected."))
        Assert.False(S.Device.InBootloader)
    End Sub

    <Fact>
    Public Sub The_version_poll_notices_a_lost_device_and_a_silent_one_fails_cleanly()
        S.Reload(2)
        S.Connect(2)
        ' Once the device stops answering, the version poll reports the loss with a box and then
        ' disconnects.
        S.Device.InBootloader = False
        Assert.Equal("LOST Connection !", S.Answer())
        Assert.True(ToolDomain.Until(Function() S.Status() = "Device disconnected."))
        ' The first press starts a connection attempt to the silent device; the second press gives
        ' it up, and the shared connected flag stays "False".
        S.Ui.Mouse(Main, "Device_CPU_Picture")
        Assert.True(ToolDomain.Until(Function() S.Status() = "Try to connect..."))
        S.Ui.Mouse(Main, "Device_CPU_Picture")
        Assert.True(ToolDomain.Until(Function() S.Status() = "Device disconnected."))
        Assert.Equal("False", S.Ui.ReadShared("DichiarazioniPubbliche", "F_Device_Connesso"))
    End Sub

    <Fact>
    Public Sub A_device_of_another_product_is_refused()
        S.Reload(2)
        ' Zeroing the flash byte at F02 is expected to fail the product check. The connection is
        ' made by hand because Connect's loop would fail on that message.
        S.Device.Flash(&HF02) = 0
        S.CloseAll()
        S.Open(S.PackageFile(2))
        Assert.True(ToolDomain.Until(Function() S.Ui.IsOpen("Form_SceltaUpdate")))
        S.Ui.Click("Form_SceltaUpdate", "BTN_Ok")
        Assert.True(ToolDomain.Until(Function() S.Status() = "Device disconnected."))
        S.Ui.Mouse(Main, "Device_CPU_Picture")
        Assert.Equal("Product Code wrong. The connected device isn't designed for the <11250> application.", S.Answer())
        Assert.True(ToolDomain.Until(Function() S.Status() = "Device disconnected."))
    End Sub

    <Fact>
    Public Sub A_package_of_a_later_format_or_with_a_broken_HEX_is_refused()
        S.CloseAll()
        ' A package of format "02" gives two boxes in turn: the unsupported-format note and ERR
        ' 01.
        S.Open(S.PackageFile(2, "02"))
        Assert.Equal("Version 02 XML files are not supported.", S.Answer())
        Assert.Equal("Invalid data in .xml file [ERR 01]", S.Answer())
        Dim broken = IO.Path.Combine(S.Folder, "broken.xml")
        ' This changes the record type byte of the 16-byte record at address 0000 from 00 to 01.
        ' By Intel HEX rules the record's checksum no longer matches, and the package is refused
        ' with ERR 02.
        IO.File.WriteAllText(broken, IO.File.ReadAllText(S.PackageFile(2)).Replace(":10000000", ":10000001"))
        S.Open(broken)
        Assert.Equal("Invalid data in .xml file [ERR 02]", S.Answer())
        ' After a refused package no file name is kept, so no package is open.
        Assert.Equal("", S.Ui.ReadShared("DichiarazioniPubbliche", "NomeFileXML"))
    End Sub

    <Fact>
    Public Sub The_speed_is_chosen_from_its_list()
        ' Pick chooses from the status strip's drop-down list; the shared Bitrate follows each
        ' choice without any device connected.
        S.Ui.Pick(Main, "TSSB_SpeedCom", "9600")
        Assert.True(ToolDomain.Until(Function() S.Ui.ReadShared("DichiarazioniPubbliche", "Bitrate") = "9600"))
        S.Ui.Pick(Main, "TSSB_SpeedCom", "115200")
        Assert.True(ToolDomain.Until(Function() S.Ui.ReadShared("DichiarazioniPubbliche", "Bitrate") = "115200"))
    End Sub

End Class

End Namespace
