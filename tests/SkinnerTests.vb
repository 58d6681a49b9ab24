Imports System.Reflection
Imports Xunit

Namespace Launcher

''' <summary>The Skinner caption bar (006) on a form, as the programs put it there.</summary>
Public Class SkinnerTests

    Private Shared Sub Raise(skin As Skinner.FormSkin, handler As String, e As EventArgs)
        ' Invokes a private FormSkin handler by reflection, with the skin as sender. DoEvents then
        ' lets any resulting form changes run.
        GetType(Skinner.FormSkin).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(skin, {skin, e})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Caption_bar_takes_the_form_drags_it_and_closes_it()
        Using f As New Form With {.Text = "Suite", .Icon = SystemIcons.Application, .StartPosition = FormStartPosition.Manual, .Location = New Point(50, 60)}
            Dim skin As New Skinner.FormSkin
            f.Controls.Add(skin)
            f.Show()
            Application.DoEvents()
            Assert.Equal(FormBorderStyle.None, f.FormBorderStyle)
            Assert.Equal("Suite", skin.Text)
            Assert.Equal(DockStyle.Top, skin.Dock)

            ' A drag from (100,10) to (105,12) moves the form by (5,2), from (50,60) to (55,62).
            ' The move after the button is released must not move it further.
            Raise(skin, "Label1_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 10, 0))
            Raise(skin, "Label1_MouseMove", New MouseEventArgs(MouseButtons.Left, 0, 105, 12, 0))
            Raise(skin, "Label1_MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 105, 12, 0))
            Raise(skin, "Label1_MouseMove", New MouseEventArgs(MouseButtons.None, 0, 140, 40, 0))
            Assert.Equal(New Point(55, 62), f.Location)

            ' Clicking the close picture hides the form.
            Raise(skin, "PictureBox_Close_Click", EventArgs.Empty)
            Assert.False(f.Visible)
        End Using
    End Sub

End Class

End Namespace
