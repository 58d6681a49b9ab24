''' <summary>
''' Stand-in for the HW group Hercules serial terminal (hercules_3-2-8.exe), a third-party program
''' the launcher starts from its folder. It is not that terminal: it only opens a window saying so,
''' and ends when the window is closed.
''' </summary>
Module Hercules

    Sub Main()
        Dim window As New Form With {.Text = "hercules_3-2-8 (stand-in)", .Width = 520, .Height = 160, .StartPosition = FormStartPosition.CenterScreen}
        window.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                            .Text = "Stand-in for the HW group Hercules serial terminal." & vbCrLf & "The real terminal is a third-party program and is not part of this suite."})
        Application.Run(window)
    End Sub

End Module
