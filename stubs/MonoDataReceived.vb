Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' Stand-in for the SerialPort.DataReceived event, which Mono never raises. Under Mono only, a
''' background thread calls the part's own receive handler while bytes wait in BytesToRead, for as
''' long as the port stays open. On Windows Start does nothing and the event works as it is.
''' </summary>
Public NotInheritable Class MonoDataReceived

    Public Shared Sub Start(port As SerialPort, handler As Action)
        If Type.GetType("Mono.Runtime") Is Nothing Then Return
        Dim pump As New Thread(Sub()
                                   Try
                                       While port.IsOpen
                                           If port.BytesToRead > 0 Then handler() Else Thread.Sleep(2)
                                       End While
                                   Catch ex As Exception
                                       ' The port was closed, or its line went away, under the pump.
                                   End Try
                               End Sub)
        pump.IsBackground = True
        pump.Start()
    End Sub

End Class
