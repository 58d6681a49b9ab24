Friend Class Program
    'Questo codice verifica se il processo passato esiste e se non esiste lo apre
    Public Shared Sub Main(processname As String, args As String)
        Try
            Const PROCESSOR_AFFINITY As Integer = 1   'primo processore
            'richiamo il processo con nome "processname"
            Dim proc() As Process
            proc = Process.GetProcessesByName(processname)
            'se non è in funzione allora lo avvia
            If proc.Length = 0 Then
                Process.Start(processname, args)
            End If
            ' Mono has no thread affinity: its ProcessThread members throw, so the tool runs as started.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then Exit Sub
            ' Query again to include a just-started instance.
            proc = Process.GetProcessesByName(processname)
            Dim threads As ProcessThreadCollection = proc(0).Threads
            ' Preferred processor 0 lies inside the mask set below.
            threads(0).IdealProcessor = 0
            ' Bit mask: 1 is binary 0001, so only processor 0 is allowed.
            threads(0).ProcessorAffinity = New IntPtr(PROCESSOR_AFFINITY)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Shared Sub CloseProcess(processname As String)
        Try
            'Chiusura del processo.
            Dim prod() As Process = Process.GetProcessesByName(processname)
            ' Zero or several matches leave everything untouched.
            If prod.Length = 1 Then
                ' Ends the program, then releases this object's handle.
                prod(0).Kill()
                prod(0).Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
