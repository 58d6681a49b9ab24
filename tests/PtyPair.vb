Imports System.Threading

''' <summary>
''' A pseudo-terminal pair made by socat: the tool opens Link, as it opens a serial port, and the
''' device stand-in serves the other end in this process.
''' </summary>
Public NotInheritable Class PtyPair
    Implements IDisposable

    Public ReadOnly Link As String
    Public ReadOnly DeviceEnd As String
    Private ReadOnly Socat As Process

    Public Sub New(link As String)
        Me.Link = link
        DeviceEnd = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.File.Delete(link)
        Socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & link & " pty,raw,echo=0,link=" & DeviceEnd) With {.UseShellExecute = False})
        ToolDomain.Until(Function() IO.File.Exists(link) AndAlso IO.File.Exists(DeviceEnd), 5)
    End Sub

    ''' <summary>Serves the device end with the stand-in's loop on a background thread.</summary>
    Public Sub Serve(device As Action(Of IO.Stream))
        Dim t As New Thread(Sub()
                                Try
                                    Using s As New Devices.SerialLine(DeviceEnd)
                                        device(s)
                                    End Using
                                Catch ex As IO.IOException
                                End Try
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Socat.HasExited Then Socat.Kill()
        Socat.WaitForExit()
    End Sub
End Class
