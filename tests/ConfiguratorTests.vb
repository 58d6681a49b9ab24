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
        Put(Device.Flash, &H7F0, &H45, &H23, 1, 0, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, 0, 42, &H2B, &HF2, &H2B, &HF2, 1, 2, 3, 15, 12, 26, 0, 7, 1, 4)
        Put(Device.Flash, &H7000, Text.Encoding.ASCII.GetBytes("IT001E12345678  "))
        Put(Device.Flash, &H7100, Text.Encoding.ASCII.GetBytes("IN1 >K< OUT >Y< POD >P<>Z<".PadRight(140)))
        Put(Device.Eeprom, 0, 0, 25, 0, 10, 1, 0, 5, 0, 7, 0)
        Put(Device.Eeprom, &H10, 1, 2, 0)
        Put(Device.Eeprom, &H20, New Byte(21) {})
        Line.Serve(AddressOf Device.Run)
        ToolDomain.Until(Function() Ui.IsOpen(Main) AndAlso Ui.Read(Main, "Panel_Pulsanti.Controls.Count") <> "0")
    End Sub

    Public Shared Sub Put(memory As Dictionary(Of Integer, Byte), address As Integer, ParamArray bytes As Byte())
        For i = 0 To bytes.Length - 1
            memory(address + i) = bytes(i)
        Next
    End Sub

    Public Function Connected() As Boolean
        Return Ui.ReadShared("M_Modo_Configuratore", "F_Device_Connesso") = "True"
    End Function

    ''' <summary>Connects through the port box and the Connetti button, as a person does.</summary>
    Public Sub Connect()
        If Connected() Then Return
        Device.InBootloader = True
        If Ui.Read(Main, "ConnettiToolStripButton.Text") = "Disconnetti" Then Ui.Click(Main, "ConnettiToolStripButton")
        Ui.Write(Main, "Combo_SelCOM.Text", Line.Link)
        Ui.Click(Main, "ConnettiToolStripButton")
        Assert.True(ToolDomain.Until(Function() Connected() AndAlso Ui.Read(Main, "Panel_Pulsanti.Enabled") = "True", 60))
    End Sub

    Public Function Status() As String
        Return Ui.ReadShared("M_Modo_Configuratore", "Status_Message.Text")
    End Function

    ''' <summary>Waits for a message box and answers it; returns its text.</summary>
    Public Function Answer() As String
        Assert.True(ToolDomain.Until(Function() Ui.MessageText() IsNot Nothing, 30), "no message box")
        Dim text = Ui.MessageText()
        Ui.CloseMessage()
        ToolDomain.Until(Function() Ui.MessageText() Is Nothing)
        Return text
    End Function
End Class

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
        Assert.Equal("2", Ui.Read("Dialog_SetOutput", "Combo_Sel_2.SelectedIndex"))
        Ui.Write("Dialog_SetOutput", "Combo_Sel_2.SelectedIndex", 7)
        Ui.Click("Dialog_SetOutput", "OK_Button")
        Assert.True(ToolDomain.Until(Function() Device.Eeprom(&H11) = 7, 30))
        Dim sum = (Enumerable.Range(&H10, 3).Sum(Function(a) CInt(Device.Eeprom(a))) And &HFFFF) Xor &HFFFF
        Assert.True(ToolDomain.Until(Function() Device.Eeprom(&H13) = sum >> 8 AndAlso Device.Eeprom(&H14) = (sum And &HFF), 30))
    End Sub

    <Fact>
    Public Sub An_SMS_text_is_written_into_the_device_flash_and_verified()
        Ui.Press(Main, "AppButton_SMS_2")
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen("Dialog_SetSMS"), 30))
        Assert.Equal("IT001E12345678", Ui.Read("Dialog_SetSMS", "Label_POD.Text"))
        Ui.Write("Dialog_SetSMS", "RichTextBox_SMS.Text", "FINE IT001E12345678")
        Ui.Click("Dialog_SetSMS", "OK_Button")
        Assert.True(ToolDomain.Until(Function() Not Ui.IsOpen("Dialog_SetSMS"), 60))
        Dim stored = Text.Encoding.ASCII.GetString(Enumerable.Range(&H7200, 140).Select(Function(a) Device.Flash(a)).ToArray())
        Assert.Equal("FINE >P<>E<".PadRight(140), stored)
        Assert.Equal(CByte(&H49), Device.Flash(&H7100))
    End Sub

    <Fact>
    Public Sub The_poll_notices_a_lost_device()
        Device.InBootloader = False
        Assert.Equal("La connessione con il dispositivo è stata persa.", Session.Answer())
        Assert.Equal("Connessione con il dispositivo interrotta", Session.Status())
        Assert.False(Session.Connected())
    End Sub

End Class

End Namespace
