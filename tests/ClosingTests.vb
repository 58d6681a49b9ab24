Imports Xunit

Namespace Closing

''' <summary>
''' The polling tools closed with their caption bar's close while they poll. Each case runs in a
''' runner process of its own: the program ends, and the Instrument ends the process with it.
''' </summary>
Public Class ClosingTests

    <Fact>
    Public Sub Closing_the_Communicator_while_it_polls_ends_the_program()
        Dim S As New Communicator.CommunicatorSession
        Const Main = Communicator.CommunicatorSession.Main, Soglie = Communicator.CommunicatorSession.Soglie
        S.OpenTables()
        S.Go(Soglie)
        Assert.True(ToolDomain.Until(Function() S.Ui.Cell(Soglie, "DGrid_Registers", "Register_ReadVal", 0) = "2000"))
        S.Ui.Mouse(Main, "PictureBox_Close")
        Assert.True(ToolDomain.Until(AddressOf S.Tool.Ended, 20), "the program goes on")
    End Sub

    <Fact>
    Public Sub Closing_the_Instrument_while_it_polls_ends_the_process()
        Dim S As New Instrument.InstrumentSession
        S.Go()
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Instrument.InstrumentSession.Panel, "LB_SERIAL_NUMBER.Text") <> ""))
        ' The program's End ends this process: test.sh counts that, and only that, as passed.
        Console.WriteLine("Closing while polling.")
        S.Ui.Mouse(Instrument.InstrumentSession.Main, "PictureBox_Close")
        Assert.True(ToolDomain.Until(AddressOf S.Tool.Ended, 20), "the program goes on")
    End Sub

End Class

End Namespace
