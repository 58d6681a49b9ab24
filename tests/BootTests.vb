Imports Xunit

Namespace Boot

''' <summary>BOOT_18F (001) run as the program runs, on a pty pair to the PIC18F bootloader stand-in.</summary>
Public Class BootSession
    Implements IDisposable
    Public Const Main As String = "Form_Boot_18F"
    Public ReadOnly Line As New PtyPair("/dev/ttyUSB17")
    Public ReadOnly Device As New Devices.BootDevice
    Public ReadOnly Tool As New ToolDomain("BOOT_18F")
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        Device.LoadHex(IntelHex(CpuImage(1)))
        Device.LoadHex(IntelHex(I2CImage(1)), True)
        Line.Serve(AddressOf Device.Run)
        ToolDomain.Until(Function() Ui.IsOpen(Main))
    End Sub

    Public ReadOnly Property Ui As Agent
        Get
            Return Tool.Agent
        End Get
    End Property

    ''' <summary>Writes a package of the given application version and returns its path.</summary>
    Public Function PackageFile(version As Byte, Optional packVersion As String = "01") As String
        Dim path = IO.Path.Combine(Folder, "BY11250_v" & version & "_" & packVersion & ".xml")
        IO.File.WriteAllText(path, Package(IntelHex(CpuImage(version)), IntelHex(I2CImage(version)), Line.Link, packVersion))
        Return path
    End Function

    ''' <summary>Waits for a message box and answers it with a button; returns its text.</summary>
    Public Function Answer(Optional button As Integer = 0) As String
        Assert.True(ToolDomain.Until(Function() Ui.MessageText() IsNot Nothing, 30), "no message box")
        Dim text = Ui.MessageText()
        Ui.CloseMessage(button)
        ToolDomain.Until(Function() Ui.MessageText() Is Nothing)
        Return text
    End Function

    ''' <summary>Opens a package through the file picture and its dialog, as a person does.</summary>
    Public Sub Open(path As String)
        Ui.Post(Main, "File_PictureBox_Click", "File_PictureBox")
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen("DialogForm")))
        Ui.Write(Main, "OpenFileDialog1.fileNameComboBox.Text", path)
        Ui.Click(Main, "OpenFileDialog1.openSaveButton")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Line.Dispose()
    End Sub
End Class

Public Class BootTests
    Implements IClassFixture(Of BootSession)

    Private ReadOnly S As BootSession
    Private Const Main As String = BootSession.Main

    Public Sub New(session As BootSession)
        S = session
    End Sub

    <Fact>
    Public Sub A_package_opens_the_mode_is_chosen_and_the_device_is_read_and_compared()
        S.Open(S.PackageFile(2))
        Assert.True(ToolDomain.Until(Function() S.Ui.IsOpen("Form_SceltaUpdate")), S.Ui.MessageText())
        S.Ui.Click("Form_SceltaUpdate", "BTN_Ok")
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "LB_DeviceStatus.Text") = "Device disconnected."))
        S.Ui.Post(Main, "Device_CPU_Picture_Click", "Device_CPU_Picture")
        Assert.Contains("The Version of the application in the device is different (1)", S.Answer(0))
        Assert.Equal("Do you want to back up the device? (highly recommended)", S.Answer(1))
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "LB_DeviceStatus.Text") = "Device ready."))
        Assert.Equal("12345", S.Ui.Cell(Main, "DGrid_Device", "AppInfo_Value", 0))
    End Sub

End Class

End Namespace
