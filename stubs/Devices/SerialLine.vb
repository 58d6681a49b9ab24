''' <summary>
''' The device end of a serial line: a read and a write stream on the same terminal, so that what
''' is read never comes back with what is written.
''' </summary>
Public Class SerialLine
    Inherits IO.Stream
    Private ReadOnly Input, Output As IO.FileStream

    Public Sub New(path As String)
        Input = New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, 1)
        Output = New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite, 1)
    End Sub

    Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
        Return Input.Read(buffer, offset, count)
    End Function

    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
        Output.Write(buffer, offset, count)
    End Sub

    Public Overrides Sub Flush()
        Output.Flush()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            Input.Dispose()
            Output.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Overrides ReadOnly Property CanRead As Boolean = True
    Public Overrides ReadOnly Property CanSeek As Boolean = False
    Public Overrides ReadOnly Property CanWrite As Boolean = True

    Public Overrides ReadOnly Property Length As Long
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public Overrides Property Position As Long
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As Long)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Overrides Function Seek(offset As Long, origin As IO.SeekOrigin) As Long
        Throw New NotSupportedException()
    End Function

    Public Overrides Sub SetLength(value As Long)
        Throw New NotSupportedException()
    End Sub
End Class
