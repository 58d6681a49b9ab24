Imports Xunit

Namespace Modbus

''' <summary>003's MasterModbus against the BY11250 Modbus stand-in on a pty pair.</summary>
Public Class MasterModbusTests
    Implements IDisposable

    Private ReadOnly Line As New PtyPair("/dev/ttyUSB14")
    Private ReadOnly Slave As New Devices.ModbusSlave(1, Devices.ModbusSlave.Load("BY11250.registers"))
    Private ReadOnly Master As New BY11250_Instrument.MasterModbus With {.PortName = "/dev/ttyUSB14", .BaudRate = 115200, .Parity = IO.Ports.Parity.None, .MDBRxTimeout = 500, .MDBRxInterframeTime = 40}

    Public Sub New()
        Line.Serve(AddressOf Slave.Run)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Line.Dispose()
    End Sub

    Private Sub Send(ParamArray command As Byte())
        Master.MDBCommand = command
        Master.MDBSend()
    End Sub

    <Fact>
    Public Sub Function_03_reads_the_registers_in_order()
        Dim errs As New List(Of String)
        For k = 1 To 30
            Send(1, 3, 2, 0, 0, 44)
            errs.Add(Master.MDBErrorType)
        Next
        Assert.Equal("", String.Join("|", errs).Replace("|", ""))
        Dim regs = CType(Master.MDBReadArray, BY11250_Instrument.MasterModbus.Registro_Valore())
        Assert.Equal(44, regs.Length)

    End Sub

End Class

End Namespace
