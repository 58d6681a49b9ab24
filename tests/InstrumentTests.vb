Imports Xunit

Namespace Instrument

''' <summary>BY11250_Instrument (003) run as the program runs, on a pty pair to the BY11250 Modbus stand-in.</summary>
Public Class InstrumentSession
    Implements IDisposable
    Public Const Main As String = "MDI_Form_Terminal"
    Public Const Panel As String = "Form_BY11250"
    Public ReadOnly Line As New PtyPair("/dev/ttyUSB15")
    Public ReadOnly Slave As New Devices.ModbusSlave(1, Devices.ModbusSlave.Load("BY11250.registers"))
    Public ReadOnly Tool As New ToolDomain("BY11250_Instrument")

    Public Sub New()
        Line.Serve(AddressOf Slave.Run)
        ToolDomain.Until(Function() Ui.IsOpen(Main) AndAlso Ui.IsOpen(Panel))
    End Sub

    Public ReadOnly Property Ui As Agent
        Get
            Return Tool.Agent
        End Get
    End Property

    Public Function Polling() As Boolean
        Return Ui.Read(Main, "F_Richiesta_Connessione") = "True"
    End Function

    Public Sub Go()
        If Polling() Then Return
        Ui.Pick(Main, "Combo_SelCOM", Line.Link)
        ToolDomain.Until(Function() Ui.Read(Main, "Combo_SelCOM.Text") = Line.Link)
        Ui.Click(Main, "GO_STOP")
        Assert.True(ToolDomain.Until(AddressOf Polling))
    End Sub

    Public Sub [Stop]()
        If Not Polling() Then Return
        Ui.Click(Main, "GO_STOP")
        Assert.True(ToolDomain.Until(Function() Not Polling()))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Line.Dispose()
    End Sub
End Class

Public Class InstrumentTests
    Implements IClassFixture(Of InstrumentSession)

    Private ReadOnly S As InstrumentSession
    Private Const Panel As String = InstrumentSession.Panel

    Public Sub New(session As InstrumentSession)
        S = session
    End Sub

    <Fact>
    Public Sub Go_polls_and_the_panel_shows_what_the_registers_hold()
        S.Go()
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Panel, "LB_ENE_ATTIVA.Text") <> ""), S.Ui.Read(InstrumentSession.Main, "Status_Message.Text"))
        Assert.Equal("1234.56", S.Ui.Read(Panel, "LB_ENE_ATTIVA.Text"))
    End Sub

End Class

End Namespace
