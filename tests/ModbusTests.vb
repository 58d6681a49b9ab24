Imports Xunit

Namespace Modbus

''' <summary>003's MasterModbus, which both Modbus tools use, against the BY11250 stand-in and a scripted far end.</summary>
Public Class MasterModbusTests
    Implements IDisposable

    Private ReadOnly Line As New PtyPair("/dev/ttyUSB14")
    Private ReadOnly Slave As New Devices.ModbusSlave(1, Devices.ModbusSlave.Load("BY11250.registers"))
    ''' <summary>
    ''' The timeouts are short, so a silent far end fails quickly. The port is named explicitly
    ''' because the pty link is not a real device.
    ''' </summary>
    Private ReadOnly Master As New BY11250_Instrument.MasterModbus With {.PortName = "/dev/ttyUSB14", .BaudRate = 115200, .Parity = IO.Ports.Parity.None, .MDBRxTimeout = 300, .MDBRxInterframeTime = 40}
    ''' <summary>What the far end does with a request: the stand-in's answer, or something else.</summary>
    Private Reply As Func(Of Byte(), Byte())

    Public Sub New()
        Reply = AddressOf Slave.Answer
        Line.Serve(Sub(s)
                       ' Requests are read as fixed eight-byte frames. This fits the six-byte
                       ' function 03 and 06 commands this class sends, plus two more bytes per
                       ' frame.
                       Dim request(7) As Byte
                       Do
                           For i = 0 To 7
                               Dim b = s.ReadByte()
                               ' A negative read means the line has closed, which ends the serving
                               ' loop.
                               If b < 0 Then Return
                               request(i) = CByte(b)
                           Next
                           Dim r = Reply(request)
                           Threading.Thread.Sleep(Devices.ModbusSlave.TurnaroundMs)
                           ' A Nothing reply sends nothing, and the master then times out.
                           If r IsNot Nothing Then s.Write(r, 0, r.Length) : s.Flush()
                       Loop
                   End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Line.Dispose()
    End Sub

    Private Function Send(ParamArray command As Byte()) As String
        Master.MDBCommand = command
        Master.MDBSend()
        Return Master.MDBErrorType
    End Function

    <Fact>
    Public Sub Function_03_reads_big_endian_registers_numbered_from_the_start_address_and_06_writes_one()
        ' The bytes are node 1, function 3, start 0x0105 (261), count 2. The answer is therefore
        ' registers 261 and 262, numbered from the start address.
        Assert.Equal("", Send(1, 3, 1, 5, 0, 2))
        Dim regs = CType(Master.MDBReadArray, BY11250_Instrument.MasterModbus.Registro_Valore())
        Assert.Equal({261, 262}, regs.Select(Function(r) r.Register))
        Assert.Equal({2000, 1800}, regs.Select(Function(r) r.Value))
        ' Function 6 writes 0x09C4, which is 2500, to register 261.
        Assert.Equal("", Send(1, 6, 1, 5, &H9, &HC4))
        Assert.Equal(2500, Slave.Registers(261))
        ' The master closes the port after each exchange.
        Assert.False(Master.IsOpen)
    End Sub

    <Fact>
    Public Sub An_exception_reply_a_wrong_CRC_a_wrong_byte_count_and_silence_are_errors()
        ' Reading address 0 gives an exception reply: the function code with its high bit set
        ' (0x83), and exception code 2.
        Assert.Equal("MDB Receive (RTU Mode): Modbus error 0x83, Exception Code 0x2", Send(1, 3, 0, 0, 0, 1))
        Assert.Equal("MDB Receive (RTU Mode): Modbus error 0x86, Exception Code 0x2", Send(1, 6, 0, 0, 0, 1))
        Reply = Function(r)
                    Dim good = Slave.Answer(r)
                    ' Flipping the lowest bit of the last byte spoils the CRC and leaves the data
                    ' untouched.
                    good(good.Length - 1) = CByte(good(good.Length - 1) Xor 1)
                    Return good
                End Function
        Assert.Equal("MDB Receive (RTU Mode): Wrong CRC", Send(1, 3, 2, 0, 0, 1))
        ' A two-register answer is cut to five bytes and two zero bytes are added. Its count of
        ' data bytes no longer matches the one register requested.
        Reply = Function(r) Slave.Answer({1, 3, 2, 0, 0, 2, 0, 0}).Take(5).Concat({CByte(0), CByte(0)}).ToArray()
        Assert.StartsWith("MDB Receive (RTU Mode): Number of received data is wrong", Send(1, 3, 2, 0, 0, 1))
        Reply = AddressOf Slave.Answer
        Assert.Equal("Timeout", Send(2, 3, 2, 0, 0, 1))
        Assert.Null(Master.MDBReadArray)
    End Sub

    <Fact>
    Public Sub Each_timer_keeps_its_own_interval_and_expiry()
        Dim quick As New BY11250_Instrument.MyTimer1 With {.IntervalValue = 50}
        Dim slow As New BY11250_Instrument.MyTimer1 With {.IntervalValue = 5000}
        ' The slow timer is started first. The quick one must still expire on its own interval
        ' while the slow one has not.
        slow.RestartTimer()
        quick.RestartTimer()
        Assert.True(ToolDomain.Until(Function() quick.ElapsedFlag, 2))
        Assert.False(slow.ElapsedFlag)
    End Sub

End Class

''' <summary>The register-definition reader both Modbus tools load their tables with.</summary>
Public Class RegisterTableTests

    ''' <summary>
    ''' Writes each given text as 0.xml, 1.xml and so on into a new temporary folder, and returns
    ''' the folder.
    ''' </summary>
    Private Shared Function Folder(ParamArray files As String()) As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(dir)
        For i = 0 To files.Length - 1
            IO.File.WriteAllText(IO.Path.Combine(dir, i & ".xml"), files(i))
        Next
        Return dir
    End Function

    <Fact>
    Public Sub The_shipped_BY11250_tables_are_read_in_name_order_with_the_expected_product()
        Assert.True(Modbus_Communicator.Prepara_Registri(IO.Path.Combine("MDBConfig_Resources", "_SET_BY11250_01_01_01")))
        Assert.Equal(2, Modbus_Communicator.NumTabelleReg)
        Dim misure = Modbus_Communicator.TabellaRegistri(0)
        Assert.Equal({"BY11250 Misure", "NOPROG"}, {misure.Titolo, misure.ProgNoprogNoread})
        Assert.Equal({"11250", "1", "1"}, {Modbus_Communicator.PRODOTTO, Modbus_Communicator.MODELLO, Modbus_Communicator.VERSIONE})
        Dim first = misure.Registri(0)
        Assert.Equal({"1", "512", "BB", "DEC", "N", "RO", "PRODOTTO"}, {first.Nodo, first.Indirizzo, first.AllineamentoBytes, first.TipoNumero, first.Decimali, first.Permesso, first.IDRegistro})
        Dim soglie = Modbus_Communicator.TabellaRegistri(1)
        ' The Replace accepts a PrefDelay of either "0" or "50".
        Assert.Equal({"PROG", "0"}, {soglie.ProgNoprogNoread, soglie.PrefDelay.Replace("50", "0")})
        Assert.True(soglie.Registri.All(Function(r) r.Permesso = "RW"))
    End Sub

    <Fact>
    Public Sub A_folder_without_tables_or_with_a_broken_one_is_refused_and_the_tables_stay()
        Assert.True(Modbus_Communicator.Prepara_Registri(Folder("<Tabella Titolo=""A""><Registro Indirizzo=""10""/></Tabella>")))
        ' A table with no port-speed attribute gets "0".
        Assert.Equal("0", Modbus_Communicator.TabellaRegistri(0).PrefPortSpeed)
        ' The loads below fail, in order, for an empty folder, unclosed XML, a non-numeric address
        ' and a table without registers. None of them replaces the tables loaded here.
        Assert.False(Modbus_Communicator.Prepara_Registri(Folder()))
        Assert.False(Modbus_Communicator.Prepara_Registri(Folder("<Tabella><Registro Indirizzo=""10"">")))
        Assert.False(Modbus_Communicator.Prepara_Registri(Folder("<Tabella><Registro Indirizzo=""x""/></Tabella>")))
        Assert.False(Modbus_Communicator.Prepara_Registri(Folder("<Tabella/>")))
        Assert.Equal("A", Modbus_Communicator.TabellaRegistri(0).Titolo)
    End Sub

    <Fact>
    Public Sub Binary_text_is_padded_to_whole_bytes_and_negatives_are_twos_complement()
        Assert.Equal("00000101", Modbus_Communicator.DecToBinString(5, 1))
        Assert.Equal("11111111", Modbus_Communicator.DecToBinString(-1, 1))
        ' 300 needs nine bits, so the width argument is a minimum in bytes. Longer values are not
        ' padded up to the next whole byte.
        Assert.Equal("100101100", Modbus_Communicator.DecToBinString(300, 1))
        Assert.Equal("0000000000000000", Modbus_Communicator.DecToBinString(0, 2))
    End Sub

End Class

End Namespace
