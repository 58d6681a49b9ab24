''' <summary>
''' Centers the dialog on the screen each time the form loads.
''' </summary>
Public Class Dialog_Clessidra

    Private Sub Dialog_Clessidra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.CenterToScreen()
    End Sub
End Class
