''' <summary>
''' Stand-in for a PIC18F with its serial bootloader, as BOOT_18F and the config editor drive it:
''' program flash (ID and config words included), data EEPROM and an external I2C EEPROM kept as
''' real memory, loadable from Intel HEX files, answering the framed protocol (0F 0F, payload,
''' checksum, 04, with 05 escapes). Reads answer with the echo of the request, the data and a
''' checksum; writes, erases and exit (00 00, or 0C) answer in the short form [cmd][-cmd]. After the
''' exit to the application it stays silent. Not the real device.
''' </summary>
Public Class BootDevice

    Private Const STX As Byte = &HF
    Private Const ETX As Byte = &H4
    Private Const DLE As Byte = &H5

    Public ReadOnly Flash As New Dictionary(Of Integer, Byte)
    Public ReadOnly Eeprom As New Dictionary(Of Integer, Byte)
    Public ReadOnly I2CEeprom As New Dictionary(Of Integer, Byte)
    Public VersionMajor As Byte = 2
    Public VersionMinor As Byte = 0
    Public EraseBlock As Integer = 64
    ''' <summary>False once the device has left the bootloader: then it answers nothing.</summary>
    Public InBootloader As Boolean = True

    ''' <summary>Address at which a HEX image puts the data EEPROM, as PIC18 tools do.</summary>
    Public Const EepromBase As Integer = &HF00000

    Public Sub New()
        ' PIC18F26K22: device ID 0x5440 at 3FFFFE, read as (b1*256+b0)/32 = 674.
        Flash(&H3FFFFE) = &H40
        Flash(&H3FFFFF) = &H54
    End Sub

    ''' <summary>Loads an Intel HEX image (records 00, 01, 04) into flash and EEPROM, or into the I2C EEPROM.</summary>
    Public Sub LoadHex(text As String, Optional i2c As Boolean = False)
        Dim upper = 0
        For Each raw In text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim line = raw.Trim()
            If Not line.StartsWith(":") Then Continue For
            Dim bytes = Enumerable.Range(0, (line.Length - 1) \ 2).Select(Function(i) Convert.ToByte(line.Substring(1 + 2 * i, 2), 16)).ToArray()
            Dim count = bytes(0), offset = bytes(1) * 256 + bytes(2), kind = bytes(3)
            Select Case kind
                Case 0
                    For i = 0 To count - 1
                        Dim address = upper * 65536 + offset + i
                        If i2c Then
                            I2CEeprom(address) = bytes(4 + i)
                        ElseIf address >= EepromBase Then
                            Eeprom(address - EepromBase) = bytes(4 + i)
                        Else
                            Flash(address) = bytes(4 + i)
                        End If
                    Next
                Case 4
                    upper = bytes(4) * 256 + bytes(5)
                Case 1
                    Exit For
            End Select
        Next
    End Sub

    Private Shared Function Cell(memory As Dictionary(Of Integer, Byte), address As Integer) As Byte
        Dim value As Byte
        Return If(memory.TryGetValue(address, value), value, CByte(&HFF))
    End Function

    ''' <summary>Reads frames and answers them until the line closes.</summary>
    Public Sub Run(line As IO.Stream)
        Do
            Dim payload = ReadFrame(line)
            If payload Is Nothing Then Return
            If payload.Length < 2 OrElse payload.Sum(Function(b) CInt(b)) Mod 256 <> 0 Then Continue Do
            If Not InBootloader Then Continue Do
            Dim reply = Answer(payload.Take(payload.Length - 1).ToArray())
            If reply IsNot Nothing Then Program.Send(line, Frame(reply))
        Loop
    End Sub

    ''' <summary>The next frame's payload with its checksum, escapes removed; Nothing at the end of the line.</summary>
    Private Shared Function ReadFrame(line As IO.Stream) As Byte()
        Dim started = False, escaped = False
        Dim body As New List(Of Byte)
        Do
            Dim b = line.ReadByte()
            If b < 0 Then Return Nothing
            If Not started Then
                If b = STX Then started = True
                Continue Do
            End If
            If escaped Then
                body.Add(CByte(b))
                escaped = False
            ElseIf b = DLE Then
                escaped = True
            ElseIf b = STX Then
                If body.Count > 0 Then body.Clear()
            ElseIf b = ETX Then
                Return body.ToArray()
            Else
                body.Add(CByte(b))
            End If
        Loop
    End Function

    ''' <summary>Frames a reply body: 0F 0F, the body and its checksum with 05 escapes, 04.</summary>
    Public Shared Function Frame(body As Byte()) As Byte()
        Dim sum = body.Sum(Function(b) CInt(b))
        Dim out As New List(Of Byte) From {STX, STX}
        For Each b In body.Concat({CByte((256 - sum Mod 256) Mod 256)})
            If b = STX OrElse b = ETX OrElse b = DLE Then out.Add(DLE)
            out.Add(b)
        Next
        out.Add(ETX)
        Return out.ToArray()
    End Function

    Private Shared Function ShortReply(command As Byte) As Byte()
        Return {command, CByte((256 - command) Mod 256)}
    End Function

    ''' <summary>The reply body to a request payload (checksum removed); Nothing for no reply.</summary>
    Public Function Answer(p As Byte()) As Byte()
        Dim n = p(1)
        Dim address = If(p.Length >= 5, p(2) + p(3) * 256 + p(4) * 65536, 0)
        Dim data = p.Skip(5).ToArray()
        Select Case p(0)
            Case 0
                If n = 0 Then
                    InBootloader = False
                    Return ShortReply(0)
                End If
                Return Echo(p, {VersionMinor, VersionMajor})
            Case 1
                Return Echo(p, Enumerable.Range(address, n).Select(Function(a) Cell(Flash, a)).ToArray())
            Case 2
                For i = 0 To data.Length - 1
                    Flash(address + i) = data(i)
                Next
                Return ShortReply(2)
            Case 3
                Dim start = address - address Mod EraseBlock
                For a = start To start + n * EraseBlock - 1
                    Flash.Remove(a)
                Next
                Return ShortReply(3)
            Case 4
                Return Echo(p, Enumerable.Range(address And &HFFFF, n).Select(Function(a) Cell(Eeprom, a)).ToArray())
            Case 5
                ' n bytes from the address; a shorter packet repeats its last byte (an erase sends one FF).
                For i = 0 To n - 1
                    Eeprom((address And &HFFFF) + i) = data(Math.Min(i, data.Length - 1))
                Next
                Return ShortReply(5)
            Case 8
                Return Echo(p, Enumerable.Range(address, n).Select(Function(a) Cell(I2CEeprom, a)).ToArray())
            Case 9, &HA
                For i = 0 To Math.Min(n, data.Length) - 1
                    I2CEeprom(address + i) = data(i)
                Next
                Return ShortReply(p(0))
            Case &HC
                InBootloader = False
                Return ShortReply(&HC)
        End Select
        Return Nothing
    End Function

    Private Shared Function Echo(request As Byte(), data As Byte()) As Byte()
        Return request.Concat(data).ToArray()
    End Function

End Class
