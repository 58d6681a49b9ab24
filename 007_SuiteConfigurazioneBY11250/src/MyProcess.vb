Friend Class MyProcess
    Inherits Process

    'In questo modo riesco a usare Stop() per chiudere il processo
    Public Sub [Stop]()
        ' Must precede Close, which ends this object's link to the process.
        CloseMainWindow()
        Close()
        OnExited()
    End Sub

End Class
