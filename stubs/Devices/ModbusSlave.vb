''' <summary>
''' Stand-in for the BY11250 as a Modbus RTU slave: a bank of holding registers at one node that
''' answers function 03 (read) and 06 (write) for real, with an exception reply for a function or
''' an address it lacks and silence for another node's frame. Not the real instrument.
''' </summary>
Public Class ModbusSlave

    Public Node As Byte
    Public ReadOnly Registers As Dictionary(Of Integer, Integer)
    Public Const TurnaroundMs As Integer = 50

    Public Sub New(node As Byte, registers As Dictionary(Of Integer, Integer))
        Me.Node = node
        Me.Registers = registers
    End Sub

    ''' <summary>Reads a register file: address=value lines, # comments.</summary>
    Public Shared Function Load(file As String) As Dictionary(Of Integer, Integer)
        Dim bank As New Dictionary(Of Integer, Integer)
        For Each line In IO.File.ReadAllLines(file)
            Dim text = line.Split("#"c)(0).Trim()
            If text = "" Then Continue For
            Dim pair = text.Split("="c)
            bank(CInt(pair(0))) = CInt(pair(1)) And &HFFFF
        Next
        Return bank
    End Function

    ''' <summary>Reads request frames (eight bytes with a valid CRC) and writes the replies.</summary>
    Public Sub Run(line As IO.Stream)
        Dim frame As New List(Of Byte)
        Do
            Dim b = line.ReadByte()
            If b < 0 Then Return
            frame.Add(CByte(b))
            If frame.Count < 8 Then Continue Do
            Dim request = frame.ToArray()
            If Crc(request, 6) <> request(6) + request(7) * 256 Then
                frame.RemoveAt(0)
                Continue Do
            End If
            frame.Clear()
            Dim reply = Answer(request)
            If reply Is Nothing Then Continue Do
            ' A real slave answers after its turnaround time, and its bytes come over the wire a
            ' few at a time, not while the master is still sending nor all at once.
            Threading.Thread.Sleep(TurnaroundMs)
            For i = 0 To reply.Length - 1 Step 8
                Program.Send(line, reply.Skip(i).Take(8).ToArray())
                Threading.Thread.Sleep(1)
            Next
        Loop
    End Sub

    ''' <summary>The reply to a request with a valid CRC, with its own CRC; Nothing for another node.</summary>
    Public Function Answer(request As Byte()) As Byte()
        If request(0) <> Node Then Return Nothing
        Dim address = request(2) * 256 + request(3)
        Dim data = request(4) * 256 + request(5)
        Dim body As New List(Of Byte) From {Node, request(1)}
        Select Case request(1)
            Case 3
                If data < 1 OrElse data > 125 OrElse Enumerable.Range(address, data).Any(Function(a) Not Registers.ContainsKey(a)) Then Return Exception(request(1), 2)
                body.Add(CByte(data * 2))
                For a = address To address + data - 1
                    body.Add(CByte(Registers(a) >> 8))
                    body.Add(CByte(Registers(a) And &HFF))
                Next
            Case 6
                If Not Registers.ContainsKey(address) Then Return Exception(request(1), 2)
                Registers(address) = data
                body.AddRange(request.Take(6).Skip(2))
            Case Else
                Return Exception(request(1), 1)
        End Select
        Return WithCrc(body)
    End Function

    Private Function Exception(functionCode As Byte, code As Byte) As Byte()
        Return WithCrc(New List(Of Byte) From {Node, CByte(functionCode Or &H80), code})
    End Function

    Private Shared Function WithCrc(body As List(Of Byte)) As Byte()
        Dim c = Crc(body.ToArray(), body.Count)
        body.Add(CByte(c And &HFF))
        body.Add(CByte(c >> 8))
        Return body.ToArray()
    End Function

    ''' <summary>Modbus CRC-16 (start FFFF, polynomial A001) of the first count bytes.</summary>
    Public Shared Function Crc(data As Byte(), count As Integer) As Integer
        Dim value = &HFFFF
        For i = 0 To count - 1
            value = value Xor data(i)
            For bit = 1 To 8
                value = If((value And 1) <> 0, (value >> 1) Xor &HA001, value >> 1)
            Next
        Next
        Return value
    End Function

End Class
