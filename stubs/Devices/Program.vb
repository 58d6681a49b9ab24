''' <summary>
''' Stand-ins for the devices that the suite's tools reach over serial lines (a GSM modem, the
''' PIC18F bootloader, the BY11250 Modbus slave); not the real devices. Each mode answers on the
''' device side of a pseudo-terminal pair: Devices MODE PORT [options].
''' </summary>
Module Program

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: Devices gsm|boot|modbus PORT [options]; modbus PORT [NODE [REGISTER-FILE]]; boot PORT [CPU-HEX [I2C-HEX]]")
            Return 2
        End If
        Using line As New SerialLine(args(1))
            Select Case args(0)
                Case "gsm"
                    Call New GsmModem().Run(line)
                Case "boot"
                    Dim device As New BootDevice
                    If args.Length > 2 Then device.LoadHex(IO.File.ReadAllText(args(2)))
                    If args.Length > 3 Then device.LoadHex(IO.File.ReadAllText(args(3)), True)
                    device.Run(line)
                Case "modbus"
                    Dim node = If(args.Length > 2, CByte(args(2)), CByte(1))
                    Dim bank = If(args.Length > 3, args(3), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BY11250.registers"))
                    Call New ModbusSlave(node, ModbusSlave.Load(bank)).Run(line)
                Case Else
                    Console.Error.WriteLine("unknown mode " & args(0))
                    Return 2
            End Select
        End Using
        Return 0
    End Function

    ''' <summary>Writes a reply to the line at once.</summary>
    Sub Send(line As IO.Stream, data As Byte())
        line.Write(data, 0, data.Length)
        line.Flush()
    End Sub

End Module
