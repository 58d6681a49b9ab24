''' <summary>
''' The graph of the thresholds, shown by Dialog_SetSoglie while the pointer is over its label.
''' </summary>
Public Class Form_PicSoglie

End Class
