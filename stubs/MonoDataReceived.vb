Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' Stand-in for the SerialPort.DataReceived event, which Mono never raises. Under Mono only, a
''' background thread calls the part's own receive handler each time more bytes wait in
''' BytesToRead than at its last call, for as long as the port stays open. On Windows Start does
''' nothing and the event works as it is.
''' </summary>
Public NotInheritable Class MonoDataReceived

    Public Shared Sub Start(port As SerialPort, handler As Action)
        If Type.GetType("Mono.Runtime") Is Nothing Then Return
        Dim pump As New Thread(Sub()
                                   Dim seen = 0
                                   Try
                                       While port.IsOpen
                                           Dim waiting = port.BytesToRead
                                           ' Fewer bytes than before: the handler took them, so what waits is new.
                                           If waiting < seen Then seen = 0
                                           If waiting > seen Then
                                               seen = waiting
                                               handler()
                                           Else
                                               Thread.Sleep(2)
                                           End If
                                       End While
                                   Catch ex As Exception
                                       ' The port was closed, or its line went away, under the pump.
                                   End Try
                               End Sub)
        pump.IsBackground = True
        pump.Start()
    End Sub

End Class
