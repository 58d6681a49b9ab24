Imports Xunit

Namespace Gsm

''' <summary>GSM_Commander (005) run as the program runs, on a pty pair to the GSM modem stand-in.</summary>
Public Class GsmSession
    Inherits ToolSession
    ''' <summary>
    ''' Form name used as the target of the agent calls in these tests.
    ''' </summary>
    Public Const Main As String = "Form_GSM_Commander"

    ''' <summary>Waits for a message box, checks its text and answers it.</summary>
    Public Overloads Sub Answer(expected As String)
        ' Only the start of the box text is compared, so any further detail in the message does
        ' not matter.
        Assert.StartsWith(expected, Answer(seconds:=15))
    End Sub

    ''' <summary>Types a PIN in Form_EnterPIN and confirms it.</summary>
    Public Sub EnterPin(pin As String)
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen("Form_EnterPIN")), "no PIN dialog")
        Ui.Write("Form_EnterPIN", "TextBox_OldPIN.Text", pin)
        Ui.Click("Form_EnterPIN", "OK")
        ' Waits for the dialog to close without asserting it; a failure shows up in the next step.
        ToolDomain.Until(Function() Not Ui.IsOpen("Form_EnterPIN"))
    End Sub

    Public ReadOnly Modem As New Devices.GsmModem
    ''' <summary>A second line whose far end answers as each test scripts it, for the replies a
    ''' working modem does not give: the bytes sent after the echo of a command, or Nothing.</summary>
    Public ReadOnly Faulty As New PtyPair("/dev/ttyUSB13")
    ''' <summary>
    ''' Called with each command, its CR removed; Nothing sends no bytes at all, not even the echo,
    ''' and each faulty-line test sets this before starting.
    ''' </summary>
    Public Reply As Func(Of String, String) = Function(c) Nothing

    Public Sub New()
        MyBase.New("GSM_Commander", "/dev/ttyUSB12")
        ' Line answers as a working modem, while Faulty answers through Reply.
        Line.Serve(AddressOf Modem.Run)
        Faulty.Serve(Sub(s)
                         Dim command As New Text.StringBuilder
                         Do
                             ' A negative read means the stream closed, which ends serving.
                             Dim b = s.ReadByte()
                             If b < 0 Then Return
                             ' LF is dropped and CR ends a command; any other byte becomes part of
                             ' the command.
                             If b = 10 Then Continue Do
                             If b <> 13 Then command.Append(ChrW(b)) : Continue Do
                             Dim r = Reply(command.ToString())
                             If r IsNot Nothing Then
                                 ' The command is echoed with its CR before the scripted reply, as
                                 ' a modem with echo on sends it.
                                 Dim bytes = Text.Encoding.ASCII.GetBytes(command.ToString() & vbCr & r)
                                 s.Write(bytes, 0, bytes.Length)
                                 s.Flush()
                             End If
                             ' Cleared whether or not a reply was sent, so the next command starts
                             ' empty.
                             command.Clear()
                         Loop
                     End Sub)
        ' Waits for the main form before any test runs; the result is not asserted.
        ToolDomain.Until(Function() Tool.Agent.IsOpen(Main))
    End Sub

    ''' <summary>Presses GO on the scripted line.</summary>
    Public Sub GoOnFaultyLine()
        ' Any running session is stopped first so the port can be changed.
        Disconnect()
        Ui.Pick(Main, "Combo_SelCOM", Faulty.Link)
        ToolDomain.Until(Function() Ui.Read(Main, "GO_STOP.Enabled") = "True")
        Ui.Click(Main, "GO_STOP")
    End Sub

    Public Sub Ended()
        ' GO showing on the button again marks the end of the session; 20 is passed to Until here.
        Assert.True(ToolDomain.Until(Function() Ui.Read(Main, "GO_STOP.Text") = "GO", 20))
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        Faulty.Dispose()
    End Sub

    Public Function Connected() As Boolean
        ' A visible main panel is taken as the connected state.
        Return Ui.Read(Main, "MainPanel.Visible") = "True"
    End Function

    ''' <summary>Picks the pty and presses GO, unless a session is already running.</summary>
    Public Sub Connect()
        If Connected() Then Return
        Ui.Pick(Main, "Combo_SelCOM", Line.Link)
        ToolDomain.Until(Function() Ui.Read(Main, "GO_STOP.Enabled") = "True")
        Ui.Click(Main, "GO_STOP")
        ' A locked SIM that has not been unlocked makes the program ask for the PIN before the
        ' panel opens.
        If Modem.PinLock AndAlso Not Modem.PinEntered Then
            EnterPin(Modem.Pin)
            Answer("PIN accepted.")
        End If
        Assert.True(ToolDomain.Until(AddressOf Connected), "not connected")
    End Sub

    Public Sub Disconnect()
        If Not Connected() Then Return
        Ui.Click(Main, "GO_STOP")
        Assert.True(ToolDomain.Until(Function() Ui.Read(Main, "GO_STOP.Text") = "GO"))
    End Sub

End Class

''' <summary>
''' One GsmSession serves all these tests, so modem state, Reply and the program carry over, and
''' each test connects or disconnects as it needs.
''' </summary>
Public Class GsmCommanderTests
    Implements IClassFixture(Of GsmSession)

    Private ReadOnly S As GsmSession
    Private Const Main As String = GsmSession.Main

    Public Sub New(session As GsmSession)
        S = session
    End Sub

    <Fact>
    Public Sub Port_list_shows_the_pty_and_port_and_bitrate_choices_are_saved()
        S.Disconnect()
        S.Ui.Click(Main, "Combo_SelCOM")
        ' Items returns the entries joined by LF.
        Assert.True(ToolDomain.Until(Function() S.Ui.Items(Main, "Combo_SelCOM").Split(CChar(vbLf)).Contains(S.Line.Link)))
        S.Ui.Pick(Main, "Combo_SelCOM", S.Line.Link)
        ' A port or bitrate that is picked is saved in the settings at once.
        Assert.True(ToolDomain.Until(Function() S.Ui.Setting("PortaCOM") = S.Line.Link))
        S.Ui.Pick(Main, "Combo_SelSpeedCOM", "9600")
        Assert.True(ToolDomain.Until(Function() S.Ui.Setting("Bitrate") = "9600"))
        S.Ui.Pick(Main, "Combo_SelSpeedCOM", "115200")
        Assert.True(ToolDomain.Until(Function() S.Ui.Setting("Bitrate") = "115200"))
    End Sub

    <Fact>
    Public Sub Go_shows_signal_operator_registration_pin_state_and_phonebook_and_stop_ends_it()
        S.Connect()
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "Label_SelPhoneBook_Total.Text") = CStr(S.Modem.Phonebooks(S.Modem.Storage).Length)))
        Assert.Equal("18", S.Ui.Read(Main, "ProgressBar_Level.Value"))
        Assert.Equal("0", S.Ui.Read(Main, "ProgressBar_Quality.Value"))
        Assert.Equal("STANDIN GSM", S.Ui.Read(Main, "Label_NomeOperatore.Text"))
        Assert.Equal("OK (Local)", S.Ui.Read(Main, "Label_RegistrationStatus.Text"))
        Assert.Equal(If(S.Modem.PinLock, "ON", "OFF"), S.Ui.Read(Main, "Label_PinStatus.Text"))
        ' The range label has no brackets, so both sides are bracketed and compared as 1-n.
        Assert.Equal("(1-" & S.Modem.Phonebooks(S.Modem.Storage).Length & ")", "(" & S.Ui.Read(Main, "Label_SelPhoneBook_WRange.Text") & ")")
        S.Disconnect()
        Assert.Equal("False", S.Ui.Read(Main, "MainPanel.Visible"))
        ' Stopping clears the operator name held in the shared module.
        Assert.Equal("", S.Ui.ReadShared("ModuloComune", "Nome_Operatore"))
    End Sub

    <Fact>
    Public Sub A_locked_SIM_asks_for_the_PIN_and_a_wrong_one_costs_a_try()
        S.Disconnect()
        ' Locks the SIM and marks the PIN as not entered, so GO must ask for it.
        S.Modem.PinLock = True
        S.Modem.PinEntered = False
        S.Ui.Pick(Main, "Combo_SelCOM", S.Line.Link)
        S.Ui.Click(Main, "GO_STOP")
        Assert.True(ToolDomain.Until(Function() S.Ui.IsOpen("Form_EnterPIN")))
        Assert.Equal("3", S.Ui.Read("Form_EnterPIN", "NumAttemptsLabel.Text"))
        S.Ui.Write("Form_EnterPIN", "TextBox_OldPIN.Text", "12")
        ' Two digits keep OK disabled.
        Assert.Equal("False", S.Ui.Read("Form_EnterPIN", "OK.Enabled"))
        S.EnterPin("1111")
        ' A wrong PIN is refused, and the dialog reopens with one try fewer, going from 3 to 2.
        S.Answer("Entering PIN failed!")
        Assert.True(ToolDomain.Until(Function() S.Ui.IsOpen("Form_EnterPIN")))
        Assert.Equal("2", S.Ui.Read("Form_EnterPIN", "NumAttemptsLabel.Text"))
        S.EnterPin(S.Modem.Pin)
        S.Answer("PIN accepted.")
        Assert.True(ToolDomain.Until(AddressOf S.Connected))
        Assert.True(S.Modem.PinEntered)
        Assert.Equal(3, S.Modem.PinTries)
    End Sub

    <Fact>
    Public Sub Pin_lock_goes_off_and_on_is_queried_and_the_pin_is_changed()
        S.Connect()
        Dim startPin = S.Modem.Pin
        ToolDomain.Until(Function() S.Ui.Read(Main, "Button_PIN_OnOff.Enabled") = "True")
        Dim wasOn = S.Modem.PinLock
        ' Two toggles, first from the starting state and then back, leave the lock as it was
        ' found.
        For Each turn In {wasOn, Not wasOn}
            S.Ui.Click(Main, "Button_PIN_OnOff")
            S.EnterPin(S.Modem.Pin)
            S.Answer(If(turn, "PIN1 is now OFF.", "PIN1 is now ON."))
            Assert.Equal(Not turn, S.Modem.PinLock)
            Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "Label_PinStatus.Text") = If(turn, "OFF", "ON")))
        Next
        ' The query and the PIN change run only when the lock ends up on.
        If Not S.Modem.PinLock Then Return

        S.Ui.Click(Main, "Button_Query_PIN_Status")
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "Button_Query_PIN_Status.Enabled") = "True"))
        Assert.Equal("ON", S.Ui.Read(Main, "Label_PinStatus.Text"))

        S.Ui.Click(Main, "Button_PIN_Change")
        Assert.True(ToolDomain.Until(Function() S.Ui.IsOpen("Form_EnterPIN")))
        S.Ui.Write("Form_EnterPIN", "TextBox_OldPIN.Text", startPin)
        S.Ui.Write("Form_EnterPIN", "TextBox_NewPIN1.Text", "5678")
        S.Ui.Write("Form_EnterPIN", "TextBox_NewPIN2.Text", "5679")
        ' OK stays disabled while the two new PINs differ.
        Assert.Equal("False", S.Ui.Read("Form_EnterPIN", "OK.Enabled"))
        S.Ui.Write("Form_EnterPIN", "TextBox_NewPIN2.Text", "5678")
        Assert.Equal("True", S.Ui.Read("Form_EnterPIN", "OK.Enabled"))
        S.Ui.Click("Form_EnterPIN", "OK")
        S.Answer("PIN1 is now changed")
        Assert.Equal("5678", S.Modem.Pin)
        S.Modem.Pin = startPin
    End Sub

    <Fact>
    Public Sub Phonebook_storage_is_selected_and_read_whole_and_factory_defaults_restore_it()
        S.Connect()
        S.Ui.Click(Main, "Button_SelPhoneBook")
        Assert.True(ToolDomain.Until(Function() S.Ui.IsOpen("Dialog_SelPhoneBook")))
        S.Ui.Write("Dialog_SelPhoneBook", "RadioButton_ME.Checked", True)
        S.Ui.Click("Dialog_SelPhoneBook", "OK_Button")
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "Label_CurrentSelPhoneBook.Text") = "ME"))
        Assert.Equal("ME", S.Modem.Storage)

        S.Ui.Click(Main, "Button_ReadCurrentPhoneBook")
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "RichTextBox_ReadPhoneBook.Text").Contains("Home")))
        ' The ME book holds only the single entry shown.
        Assert.Equal("+CPBR: 2,""0212345"",129,""Home""", S.Ui.Read(Main, "RichTextBox_ReadPhoneBook.Text").Trim())

        S.Ui.Click(Main, "Button_FactoryConfig")
        S.Answer("Factory Defined Configuration command executed")
        ' Factory defaults bring the storage back to SM.
        Assert.Equal("SM", S.Modem.Storage)
        ' Polling goes on: the next signal read shows the modem's new level.
        S.Modem.Rssi = 25
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "ProgressBar_Level.Value") = "25"))
        S.Modem.Rssi = 18
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "ProgressBar_Level.Value") = "18"))
        S.Ui.Click(Main, "Button_ReadCurrentPhoneBook")
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "RichTextBox_ReadPhoneBook.Text").Contains("Service")))
        Dim lines = S.Ui.Read(Main, "RichTextBox_ReadPhoneBook.Text").Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        ' The SM book has entries 1, 2 and 4; no line is shown for 3.
        Assert.Equal({"+CPBR: 1,""+39021234567"",145,""Office""", "+CPBR: 2,""3331234567"",129,""Mario""", "+CPBR: 4,""+39066543210"",145,""Service"""}, lines)
    End Sub

    <Fact>
    Public Sub The_error_counter_resets_on_its_button()
        ' ErrorCount is set directly as a UInteger so the reset has something to clear.
        S.Ui.Write(Main, "ErrorCount", 4UI)
        S.Ui.Click(Main, "ErrButton")
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "ErrButton.Text") = "0"))
        ' Both the button text and the counter field are zeroed.
        Assert.Equal("0", S.Ui.Read(Main, "ErrorCount"))
    End Sub


    <Fact>
    Public Sub A_silent_modem_is_a_TIMEOUT_ERROR_that_ends_the_session_and_counts()
        S.Reply = Function(c) Nothing
        ' The count is read before the failure, so the test holds whatever earlier tests left.
        Dim errors = CInt(S.Ui.Read(Main, "ErrorCount"))
        S.GoOnFaultyLine()
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "Status_Message.Text") = "TIMEOUT ERROR"))
        S.Ended()
        ' The timeout adds one to the error count shown on the button.
        Assert.Equal(CStr(errors + 1), S.Ui.Read(Main, "ErrButton.Text"))
    End Sub

    <Fact>
    Public Sub ERROR_to_the_PIN_query_is_a_SIM_error()
        ' Only the PIN query gets ERROR; every other command gets OK.
        S.Reply = Function(c) If(c = "AT+CPIN?", vbCrLf & "ERROR" & vbCrLf, vbCrLf & "OK" & vbCrLf)
        S.GoOnFaultyLine()
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Main, "Status_Message.Text") = "SIM ERROR"))
        S.Ended()
    End Sub

    <Fact>
    Public Sub A_cut_reply_is_not_taken_as_an_answer()
        ' Every command gets a reply that is cut short, with no closing CRLF.
        S.Reply = Function(c) vbCrLf & "+CPIN: REA"
        S.GoOnFaultyLine()
        ' Waits for the message box, with 20 passed to Until, and then answers it.
        Assert.True(ToolDomain.Until(Function() S.Ui.MessageText() IsNot Nothing, 20))
        S.Answer("The messages from GSM Modem are not recognizable.")
        S.Ended()
    End Sub
End Class

End Namespace
