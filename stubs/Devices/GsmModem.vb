Imports System.Text

''' <summary>
''' Stand-in for the GSM modem that GSM_Commander drives: answers the AT commands it sends, with
''' echo on, from state kept here (SIM PIN and its tries, PIN lock, signal, operator, registration,
''' phonebook storages with their entries). Not the real modem.
''' </summary>
Public Class GsmModem

    Public Pin As String = "1234"
    Public PinLock As Boolean = True
    Public PinEntered As Boolean = False
    Public PinTries As Integer = 3
    Public Rssi As Integer = 18
    Public Ber As Integer = 0
    Public Operatore As String = "STANDIN GSM"
    Public Registration As Integer = 1
    Public Storage As String = "SM"
    Public ReadOnly Phonebooks As New Dictionary(Of String, String())

    Public Sub New()
        Phonebooks("SM") = {"""+39021234567"",145,""Office""", """3331234567"",129,""Mario""", Nothing, """+39066543210"",145,""Service"""}
        Phonebooks("ME") = {Nothing, """0212345"",129,""Home"""}
        Phonebooks("ON") = {Nothing}
    End Sub

    ''' <summary>Reads command lines ending in CR and writes the echo and the reply.</summary>
    Public Sub Run(line As IO.Stream)
        Dim command As New StringBuilder
        Do
            Dim b = line.ReadByte()
            If b < 0 Then Return
            If b = 10 Then Continue Do
            If b <> 13 Then
                command.Append(ChrW(b))
                Continue Do
            End If
            Dim text = command.ToString()
            command.Clear()
            Program.Send(line, Encoding.ASCII.GetBytes(text & vbCr & Answer(text)))
        Loop
    End Sub

    ''' <summary>The reply to one command line, from CR LF on.</summary>
    Public Function Answer(command As String) As String
        Dim info As New List(Of String)
        Dim ok = Execute(command.Trim(), info)
        Dim reply As New StringBuilder
        For Each l In info
            reply.Append(vbCrLf & l & vbCrLf)
        Next
        reply.Append(vbCrLf & If(ok, "OK", "ERROR") & vbCrLf)
        Return reply.ToString()
    End Function

    Private Function Execute(c As String, info As List(Of String)) As Boolean
        Dim u = c.ToUpperInvariant()
        If Not u.StartsWith("AT") Then Return False
        Dim simReady = Not PinLock OrElse PinEntered
        Select Case True
            Case u = "AT", u = "AT+CLTS=0"
                Return True
            Case u = "AT&F0", u = "AT&F"
                Storage = "SM"
                Return True
            Case u = "AT+CPIN?"
                info.Add("+CPIN: " & If(simReady, "READY", If(PinTries > 0, "SIM PIN", "SIM PUK")))
                Return True
            Case u = "AT+SPIC"
                info.Add("+SPIC: " & PinTries & ",10,0,10")
                Return True
            Case u.StartsWith("AT+CPIN=")
                ' With no tries left, this stub answers ERROR to any AT+CPIN=, so the SIM cannot
                ' be unblocked here, while a real modem in the SIM PUK state accepts
                ' AT+CPIN=PUK,newPIN to unblock it and set a new PIN.
                If simReady OrElse PinTries = 0 Then Return False
                Return CheckPin(Args(c)(0), Sub() PinEntered = True)
            Case Not simReady
                Return False
            Case u = "AT+CSQ"
                info.Add("+CSQ: " & Rssi & "," & Ber)
                Return True
            Case u = "AT+COPS?"
                info.Add("+COPS: 0,0,""" & Operatore & """")
                Return True
            Case u = "AT+CREG?"
                info.Add("+CREG: 0," & Registration)
                Return True
            Case u = "AT+CLCK=""SC"",2"
                info.Add("+CLCK: " & If(PinLock, 1, 0))
                Return True
            Case u.StartsWith("AT+CLCK=""SC"",")
                Dim a = Args(c)
                If a.Length <> 3 OrElse (a(1) <> "0" AndAlso a(1) <> "1") Then Return False
                Return CheckPin(a(2), Sub()
                                          PinLock = (a(1) = "1")
                                          PinEntered = True
                                      End Sub)
            Case u.StartsWith("AT+CPWD=""SC"",")
                Dim a = Args(c)
                If a.Length <> 3 OrElse Not PinLock OrElse a(2).Length <> 4 Then Return False
                Return CheckPin(a(1), Sub() Pin = a(2))
            Case u = "AT+CPBS?"
                info.Add("+CPBS: """ & Storage & """," & Phonebooks(Storage).Count(Function(e) e IsNot Nothing) & "," & Phonebooks(Storage).Length)
                Return True
            Case u.StartsWith("AT+CPBS=")
                Dim wanted = Args(c)(0)
                If Not Phonebooks.ContainsKey(wanted) Then Return False
                Storage = wanted
                Return True
            Case u = "AT+CPBW=?"
                info.Add("+CPBW: (1-" & Phonebooks(Storage).Length & "),40,(129,145,161),14")
                Return True
            Case u.StartsWith("AT+CPBR=")
                Dim index As Integer
                If Not Integer.TryParse(Args(c)(0), index) OrElse index < 1 OrElse index > Phonebooks(Storage).Length Then Return False
                Dim entry = Phonebooks(Storage)(index - 1)
                If entry IsNot Nothing Then info.Add("+CPBR: " & index & "," & entry)
                Return True
        End Select
        ' Any command not listed above gets ERROR in this stub, ATE0 among them, while a real
        ' modem accepts ATE0 and turns its echo off; here the echo in Run is always sent.
        Return False
    End Function

    ''' <summary>A wrong PIN uses up one try; the right one restores the three tries.</summary>
    Private Function CheckPin(given As String, onSuccess As Action) As Boolean
        If PinTries = 0 Then Return False
        If given <> Pin Then
            PinTries -= 1
            Return False
        End If
        PinTries = 3
        onSuccess()
        Return True
    End Function

    ''' <summary>The arguments after "=", split on commas, quotes removed.</summary>
    Private Shared Function Args(c As String) As String()
        Return c.Substring(c.IndexOf("="c) + 1).Split(","c).Select(Function(a) a.Trim().Trim(""""c)).ToArray()
    End Function

End Class
