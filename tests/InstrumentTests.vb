Imports Xunit

Namespace Instrument

''' <summary>BY11250_Instrument (003) run as the program runs, on a pty pair to the BY11250 Modbus stand-in.</summary>
Public Class InstrumentSession
    Inherits ToolSession
    Public Const Main As String = "MDI_Form_Terminal"
    Public Const Panel As String = "Form_BY11250"
    Public ReadOnly Slave As New Devices.ModbusSlave(1, Devices.ModbusSlave.Load("BY11250.registers"))

    Public Sub New()
        ' Passes the tool's name and the pty link the tool opens as its serial port; the base
        ' class presumably provides Line and Ui, which the rest of this class uses.
        MyBase.New("BY11250_Instrument", "/dev/ttyUSB15")
        Line.Serve(AddressOf Slave.Run)
        ' Both the terminal and the BY11250 panel must be open before any test picks ports or
        ' reads labels.
        ToolDomain.Until(Function() Ui.IsOpen(Main) AndAlso Ui.IsOpen(Panel))
    End Sub

    ''' <summary>
    ''' Reads the connection-request flag on the main form as text; polling counts as running only
    ''' while it reads "True".
    ''' </summary>
    Public Function Polling() As Boolean
        Return Ui.Read(Main, "F_Richiesta_Connessione") = "True"
    End Function

    Public Sub Go()
        ' The fixture is shared by every test in the class, so Go is a no-op while polling is
        ' already on. Stop is a no-op while it is off.
        If Polling() Then Return
        Ui.Pick(Main, "Combo_SelCOM", Line.Link)
        ' Waits for the combo text to match the link, so GO_STOP is not pressed before the port
        ' choice has taken effect.
        ToolDomain.Until(Function() Ui.Read(Main, "Combo_SelCOM.Text") = Line.Link)
        Ui.Mouse(Main, "GO_STOP")
        Assert.True(ToolDomain.Until(AddressOf Polling))
    End Sub

    Public Sub [Stop]()
        If Not Polling() Then Return
        Ui.Click(Main, "GO_STOP")
        Assert.True(ToolDomain.Until(Function() Not Polling()))
    End Sub

End Class

Public Class InstrumentTests
    Implements IClassFixture(Of InstrumentSession)

    Private ReadOnly S As InstrumentSession
    Private Const Panel As String = InstrumentSession.Panel

    Public Sub New(session As InstrumentSession)
        S = session
    End Sub

    ''' <summary>
    ''' Returns the name of a panel label's background colour, such as "GreenYellow", for state-LED
    ''' checks.
    ''' </summary>
    Private Function Back(label As String) As String
        Return S.Ui.Read(Panel, label & ".BackColor.Name")
    End Function

    <Fact>
    Public Sub Go_polls_and_the_panel_shows_what_the_registers_hold()
        S.Go()
        ' If the serial number never appears, the failure message is the main form's status text,
        ' which shows why polling failed.
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Panel, "LB_SERIAL_NUMBER.Text") <> ""), S.Ui.Read(InstrumentSession.Main, "Status_Message.Text"))
        Dim shown = Function(label As String) S.Ui.Read(Panel, label & ".Text")
        Assert.Equal({"1234.56", "78.90", "1500", "300", "0.980"}, {shown("LB_ENE_ATTIVA"), shown("LB_ENE_REATTIVA"), shown("LB_POT_ATTIVA"), shown("LB_POT_REATTIVA"), shown("LB_FATTORE_DI_POTENZA")})
        ' With active power at 1500, below relay 1's ">2000" threshold, the normal-power state is
        ' lit and the high-power state stays white.
        Assert.Equal({"GreenYellow", "White", "GreenYellow", "GreenYellow"}, {Back("LB_STATO_W_NORMALE"), Back("LB_STATO_W_ALTA"), Back("LB_STATO_Q_NORMALE"), Back("LB_STATO_PF_NORMALE")})
        Assert.Equal({"Pot ATT>", ">2000", "<=1800", "Pot REA>", "FattPot<", "<850", ">=900"}, {shown("LB_FUNZIONE_RELE1"), shown("LB_VAL_SOGLIAON_RELE1"), shown("LB_VAL_SOGLIAOFF_RELE1"), shown("LB_FUNZIONE_RELE2"), shown("LB_FUNZIONE_RELE3"), shown("LB_VAL_SOGLIAON_RELE3"), shown("LB_VAL_SOGLIAOFF_RELE3")})
        Assert.Equal({"Red", "Gainsboro", "GreenYellow", "Gainsboro"}, {Back("LB_LED_STATO_RELE1"), Back("LB_LED_STATO_RELE2"), Back("LB_LED_STATO_IN_TENS"), Back("LB_LED_STATO_IN_CORR")})
        Assert.Equal({"OK", "18", "15.12.2026", "10:30,45", "GreenYellow"}, {shown("LB_STATO_GSM"), shown("LB_LIVELLO_SEGNALE_GSM"), shown("LB_DATA_GSM"), shown("LB_ORA_GSM"), Back("LB_LED_VERDE_GSM")})
        Assert.Equal({"01-01-02_03.06.2024", "01.05", "12345"}, {shown("LB_FW_VERSION"), shown("LB_BOOTVERSION"), shown("LB_SERIAL_NUMBER")})

        S.Slave.Registers(543) = 2100
        Assert.True(ToolDomain.Until(Function() shown("LB_POT_ATTIVA") = "2100"))
        Assert.True(ToolDomain.Until(Function() Back("LB_STATO_W_NORMALE") = "Yellow"))
        S.Slave.Registers(543) = 1500
        ' A capacitive load: the reactive power's high word carries the sign.
        S.Slave.Registers(544) = &HFFFF : S.Slave.Registers(545) = &HFED4
        ' The pair 0xFFFF:0xFED4 read as one signed 32-bit value is 0xFFFFFED4, which is -300.
        Assert.True(ToolDomain.Until(Function() shown("LB_POT_REATTIVA") = "-300"))
        S.Slave.Registers(544) = 0 : S.Slave.Registers(545) = 300
        ' Each high byte is the register divided by 256, the remainder dropped: model 2, version 160.
        S.Slave.Registers(516) = &H2A0
        Assert.True(ToolDomain.Until(Function() shown("LB_FW_VERSION") = "02-160-02_03.06.2024"), shown("LB_FW_VERSION"))
        ' 257 is 0x0101: high byte 1, low byte 1. This restores the "01-01-02_03.06.2024" text
        ' checked earlier.
        S.Slave.Registers(516) = 257
    End Sub

    <Fact>
    Public Sub Stop_and_a_lost_device_grey_the_panel_out()
        S.Go()
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Panel, "Pannello_Energie.Enabled") = "True"))
        S.Slave.Node = 2
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Panel, "Pannello_Energie.Enabled") = "False"))
        Assert.Equal("Timeout", S.Ui.Read(InstrumentSession.Main, "Status_Message.Text"))
        S.Slave.Node = 1
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Panel, "Pannello_Energie.Enabled") = "True"))
        S.Stop()
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Panel, "Pannello_Energie.Enabled") = "False"))
        ' After Stop, the value labels are emptied and the GSM date shows its placeholder again.
        Assert.Equal("", S.Ui.Read(Panel, "LB_ENE_ATTIVA.Text"))
        Assert.Equal("gg.mm.aaaa", S.Ui.Read(Panel, "LB_DATA_GSM.Text"))
    End Sub

    <Fact>
    Public Sub A_device_that_is_not_a_BY11250_is_refused()
        ' Register 512 holds the product code. Any value other than 11250 makes the tool refuse
        ' the device with a message and stop polling. The finally block puts the code back even if
        ' an assert fails.
        S.Slave.Registers(512) = 11251
        Try
            S.Go()
            Assert.Equal("Lo strumento connesso non è BY11250", S.Answer(seconds:=15))
            Assert.True(ToolDomain.Until(Function() Not S.Polling()))
        Finally
            S.Slave.Registers(512) = 11250
        End Try
    End Sub

    <Fact>
    Public Sub Node_choice_is_saved_and_the_error_counter_resets()
        ' Polling is stopped first, so the node choice is made on an idle tool.
        S.Stop()
        S.Ui.Pick(InstrumentSession.Main, "Combo_Node_Selector", "7")
        ' A single pick stores the node under both the read and the write setting.
        Assert.True(ToolDomain.Until(Function() S.Ui.Setting("Node_Read") = "7" AndAlso S.Ui.Setting("Node_Write") = "7"))
        S.Ui.Pick(InstrumentSession.Main, "Combo_Node_Selector", "1")
        ' ErrorCount is written as an unsigned integer. Clicking ErrButton must bring its text
        ' back to "0".
        S.Ui.Write(InstrumentSession.Main, "ErrorCount", 3UI)
        S.Ui.Click(InstrumentSession.Main, "ErrButton")
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(InstrumentSession.Main, "ErrButton.Text") = "0"))
    End Sub

End Class

End Namespace
