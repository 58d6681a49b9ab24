Imports Xunit

Namespace Communicator

''' <summary>Modbus_Communicator (004) run as the program runs, on a pty pair to the BY11250 Modbus stand-in.</summary>
Public Class CommunicatorSession
    Inherits ToolSession
    Public Const Main As String = "MDI_SetupMDB"
    Public Const Misure As String = "BY11250 Misure"
    Public Const Soglie As String = "BY11250 Soglie"
    ''' <summary>
    ''' The register map is loaded from a file, and the tests set and read Registers directly by
    ''' address. As the window rows show, 261 and 262 are the thresholds window's rows 0 and 1, and
    ''' 269 is its row 6.
    ''' </summary>
    Public ReadOnly Slave As New Devices.ModbusSlave(1, Devices.ModbusSlave.Load("BY11250.registers"))

    Public Sub New()
        MyBase.New("Modbus_Communicator", "/dev/ttyUSB16")
        Line.Serve(AddressOf Slave.Run)
        ToolDomain.Until(Function() Ui.IsOpen(Main))
    End Sub

    ''' <summary>Chooses the BY11250 folder as a person does and waits for one window per table.</summary>
    Public Sub OpenTables()
        ' Once the measures window is open the folder has already been chosen, so every test can
        ' call this first at no cost.
        If Ui.IsOpen(Misure) Then Return
        Ui.Click(Main, "Button_Open_Directory")
        ' The first click turns the button into "OK"; the folder beside the test assembly is then
        ' chosen and a second press opens one window per table.
        Assert.True(ToolDomain.Until(Function() Ui.Read(Main, "Button_Open_Directory.Text") = "OK"))
        Ui.SelectFolder(Main, "FolderDlg", IO.Path.Combine(IO.Path.GetDirectoryName(GetType(CommunicatorSession).Assembly.Location), "MDBConfig_Resources", "_SET_BY11250_01_01_01"))
        Ui.Mouse(Main, "Button_Open_Directory")
        Assert.True(ToolDomain.Until(Function() Ui.IsOpen(Misure) AndAlso Ui.IsOpen(Soglie)))
    End Sub

    Public Sub Go(window As String)
        ' GO_STOP toggles polling, as the first test's stop click shows, so a window already
        ' polling is left alone rather than clicked off.
        If Ui.Read(window, "F_Richiesta_Connessione") = "True" Then Return
        Ui.Pick(window, "Combo_SelCOM", Line.Link)
        ' The wait for the port to be taken is not asserted; the connection flag after the GO
        ' click is.
        ToolDomain.Until(Function() Ui.Read(window, "CommPort") = Line.Link)
        Ui.Click(window, "GO_STOP")
        Assert.True(ToolDomain.Until(Function() Ui.Read(window, "F_Richiesta_Connessione") = "True"))
    End Sub

End Class

''' <summary>
''' All tests share one session in no fixed order. Each test therefore calls OpenTables and Go
''' itself, and the write test puts back the registers it changed.
''' </summary>
Public Class CommunicatorTests
    Implements IClassFixture(Of CommunicatorSession)

    Private ReadOnly S As CommunicatorSession
    Private Const Misure As String = CommunicatorSession.Misure
    Private Const Soglie As String = CommunicatorSession.Soglie

    Public Sub New(session As CommunicatorSession)
        S = session
    End Sub

    Private Function Read(window As String, row As Integer) As String
        Return S.Ui.Cell(window, "DGrid_Registers", "Register_ReadVal", row)
    End Function

    <Fact>
    Public Sub A_device_folder_opens_a_window_per_table_and_GO_polls_each()
        S.OpenTables()
        S.Go(Misure)
        S.Go(Soglie)
        ' Both first rows must show their registers before anything else is checked. The measures
        ' window's status message is the failure text.
        Assert.True(ToolDomain.Until(Function() Read(Misure, 0) = "11250" AndAlso Read(Soglie, 0) = "2000"), S.Ui.Read(Misure, "Status_Message.Text"))
        ' 533-534 with two decimals, 548 in thousandths, 521 in hex, 526 in binary, 522 bit 1 as a lamp.
        Assert.Equal({"1234.56", "0.980", "105", "10000001", "1"}, {Read(Misure, 22), Read(Misure, 30), Read(Misure, 8), Read(Misure, 15), Read(Misure, 10)})
        ' Changing a register on the device side shows in the window on a later poll, with no
        ' action in the program.
        S.Slave.Registers(262) = 1700
        Assert.True(ToolDomain.Until(Function() Read(Soglie, 1) = "1700"))
        S.Slave.Registers(262) = 1800
        S.Ui.Click(Soglie, "GO_STOP")
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Soglie, "F_Richiesta_Connessione") = "False"))
        ' Once polling stops WRITE is disabled, which the write test relies on to check that
        ' typing is refused.
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Soglie, "Button_Write.Enabled") = "False"))
    End Sub

    <Fact>
    Public Sub WRITE_sends_the_typed_prog_values_with_function_06_once_product_model_and_version_match()
        S.OpenTables()
        ' Stopping polling first leaves no device matched, so the prog cell should refuse any edit
        ' and Type should return False.
        If S.Ui.Read(Soglie, "F_Richiesta_Connessione") = "True" Then S.Ui.Click(Soglie, "GO_STOP")
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Soglie, "F_Richiesta_Connessione") = "False"))
        Assert.False(S.Ui.Type(Soglie, "DGrid_Registers", "Register_ProgVal", 0, "1"), "typed with no device matched")
        S.Go(Misure)
        S.Go(Soglie)
        ' WRITE is enabled only once both windows poll.
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Soglie, "Button_Write.Enabled") = "True"))
        ' The letter and the second dot are refused as they are typed.
        Assert.True(S.Ui.Type(Soglie, "DGrid_Registers", "Register_ProgVal", 0, "25x00"), "the cell takes no typing")
        Assert.True(ToolDomain.Until(Function() S.Ui.Cell(Soglie, "DGrid_Registers", "Register_ProgVal", 0) = "2500"))
        ' The prog value is written in thousandths, so the typed 0.950 reaches register 269 as
        ' 950.
        Assert.True(S.Ui.Type(Soglie, "DGrid_Registers", "Register_ProgVal", 6, "0.9.50"))
        Assert.True(ToolDomain.Until(Function() S.Ui.Cell(Soglie, "DGrid_Registers", "Register_ProgVal", 6) = "0.950"))
        ' The strip is narrower than its buttons: WRITE sits in its overflow drop-down, which closes once clicked.
        Assert.Equal("True", S.Ui.Read(Soglie, "Button_Write.IsOnOverflow"))
        S.Ui.Mouse(Soglie, "BarraComandi.OverflowButton")
        S.Ui.Mouse(Soglie, "Button_Write")
        ' Both typed values go out in one WRITE.
        Assert.True(ToolDomain.Until(Function() S.Slave.Registers(261) = 2500 AndAlso S.Slave.Registers(269) = 950))
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Soglie, "BarraComandi.OverflowButton.DropDown.Visible") = "False"))
        Assert.True(ToolDomain.Until(Function() Read(Soglie, 0) = "2500"))
        ' A value beyond its register's range, its cell left with a click on another, is left out of the next WRITE; polling goes on.
        Dim kept = S.Slave.Registers(262)
        ' 70000 is more than a 16-bit register's 65535, so the value is out of range.
        Assert.True(S.Ui.Type(Soglie, "DGrid_Registers", "Register_ProgVal", 1, "70000"))
        ' Clicking the grid ends the cell's edit, and the wait checks that the edit really ended
        ' before WRITE.
        S.Ui.Mouse(Soglie, "DGrid_Registers")
        Assert.True(ToolDomain.Until(Function() S.Ui.Read(Soglie, "DGrid_Registers.IsCurrentCellInEditMode") = "False"))
        S.Ui.Mouse(Soglie, "BarraComandi.OverflowButton")
        S.Ui.Mouse(Soglie, "Button_Write")
        ' Giving row 0 a new value on the device and waiting for it proves a poll ran after the
        ' WRITE click, before register 262 is compared.
        S.Slave.Registers(261) = 2000
        Assert.True(ToolDomain.Until(Function() Read(Soglie, 0) = "2000"))
        Assert.Equal(kept, S.Slave.Registers(262))
        ' These are the values the first test and the next run expect to find.
        S.Slave.Registers(261) = 2000
        S.Slave.Registers(269) = 900
    End Sub

    Private Function Keeps(filter As String, ParamArray args As Object()) As Boolean
        ' The filter is called on the measures window with the typed character and returns a
        ' character; character 0 means the key is refused.
        Return AscW(CChar(S.Ui.Call(Misure, filter, args))) <> 0
    End Function

    <Fact>
    Public Sub Typed_values_are_filtered_by_type_and_decimals()
        S.OpenTables()
        Assert.True(Keeps("ImmissioneTesto_Hex", "f"c))
        Assert.False(Keeps("ImmissioneTesto_Hex", "G"c))
        ' In the unsigned filter, with True a dot is refused and with False it is kept; a minus
        ' sign is refused either way. The signed filter keeps a minus sign.
        Assert.True(Keeps("ImmissioneTesto_DecUnsigned", "7"c, True))
        Assert.False(Keeps("ImmissioneTesto_DecUnsigned", "."c, True))
        Assert.True(Keeps("ImmissioneTesto_DecUnsigned", "."c, False))
        Assert.False(Keeps("ImmissioneTesto_DecUnsigned", "-"c, False))
        Assert.True(Keeps("ImmissioneTesto_DecSigned", "-"c, True))
        Assert.False(Keeps("ImmissioneTesto_DecSigned", "."c, True))
        Assert.True(Keeps("ImmissioneTesto_Bin", "1"c))
        Assert.False(Keeps("ImmissioneTesto_Bin", "2"c))
    End Sub

End Class

End Namespace
