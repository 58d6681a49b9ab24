''' <summary>
''' A user control that acts as a parent form's title bar. On load it removes the parent's border,
''' docks itself at the top, copies the parent's icon, text and font, and shows, hides or disables
''' the minimize, maximize and close picture boxes according to the parent's ControlBox, MaximizeBox
''' and MinimizeBox settings. Mouse enter, leave and up handlers swap button images between resource
''' states, and the maximize button picks its maximize or restore images from the parent's
''' WindowState. Dragging depends on shared fields: a mouse down on the bar, label or icon arms the
''' drag, each mouse move shifts the parent, and a mouse up disarms it.
''' </summary>
Public Class FormSkin

    ''' <summary>
    ''' Drag flag shared by the three drag surfaces. It is set to 1 on a mouse down only while
    ''' _Moveable is True, and set to 0 by a mouse up on any surface. The move handlers shift the
    ''' parent only while it equals 1.
    ''' </summary>
    Private bit As Integer
    ''' <summary>
    ''' p2 holds the cursor position at mouse down, in the pressed control's own coordinates, and
    ''' the move handlers measure the drag offset from it.
    ''' </summary>
    Dim p1, p2 As Point

    '*************** botton minimize
    Private Sub PictureBox_Minimize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Minimize.MouseDown

    End Sub
    Private Sub PictureBox_Minimize_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Minimize.MouseEnter
        ' Enter shows the hover image, while leave and up both restore the idle image, so
        ' releasing after a press returns the button to its idle look.
        PictureBox_Minimize.Image = My.Resources.MinimizeMouse
    End Sub
    Private Sub PictureBox_Minimize_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Minimize.MouseLeave
        PictureBox_Minimize.Image = My.Resources.MinimizeUP
    End Sub
    Private Sub PictureBox_Minimize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Minimize.MouseUp
        PictureBox_Minimize.Image = My.Resources.MinimizeUP
    End Sub
    '*************** botton maximize
    Private Sub PictureBox_Maximize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Maximize.MouseDown

    End Sub
    ''' <summary>
    ''' Normal shows the maximize glyph and Maximized shows the restore glyph. Minimized matches
    ''' neither branch, so the image is left as it was.
    ''' </summary>
    Private Sub PictureBox_Maximize_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Maximize.MouseEnter
        If Me.ParentForm.WindowState = FormWindowState.Normal Then
            PictureBox_Maximize.Image = My.Resources.MaximizeMouse
        End If
        If Me.ParentForm.WindowState = FormWindowState.Maximized Then
            PictureBox_Maximize.Image = My.Resources.RestoreMouse
        End If
    End Sub
    Private Sub PictureBox_Maximize_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Maximize.MouseLeave
        If Me.ParentForm.WindowState = FormWindowState.Normal Then
            PictureBox_Maximize.Image = My.Resources.MaximizeUp
        End If
        If Me.ParentForm.WindowState = FormWindowState.Maximized Then
            PictureBox_Maximize.Image = My.Resources.RestoreUp
        End If
    End Sub
    ''' <summary>
    ''' On mouse up the button returns to its idle image for the parent's current state.
    ''' </summary>
    Private Sub PictureBox_Maximize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Maximize.MouseUp
        If Me.ParentForm.WindowState = FormWindowState.Normal Then
            PictureBox_Maximize.Image = My.Resources.MaximizeUp
        End If
        If Me.ParentForm.WindowState = FormWindowState.Maximized Then
            PictureBox_Maximize.Image = My.Resources.RestoreUp
        End If
    End Sub
    '*************** botton close
    Private Sub PictureBox_Close_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Close.MouseDown

    End Sub
    Private Sub PictureBox_Close_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Close.MouseEnter
        PictureBox_Close.Image = My.Resources.CloseMouseR
    End Sub
    Private Sub PictureBox_Close_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Close.MouseLeave
        PictureBox_Close.Image = My.Resources.CloseUp1
    End Sub
    Private Sub PictureBox_Close_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Close.MouseUp
        PictureBox_Close.Image = My.Resources.CloseUp1
    End Sub

    Private Sub FormSkin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The control must sit on a form, since ParentForm is used throughout. Removing the border
        ' also removes the system caption, which this control then stands in for.
        Me.ParentForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' Docked controls are laid out from the back of the z-order, so sending this control to
        ' the back lets it claim the top edge above any other top-docked controls.
        Me.SendToBack()
        Me.Dock = DockStyle.Top
        Me.Width = Me.ParentForm.ClientSize.Width
        Me.Height = Panel_BarraIntestazione.Height

        ' Setting the minimum and maximum heights to the panel's height locks the control's
        ' height. For example, a 30-pixel panel on a 1920-wide working area gives a maximum of
        ' 1920x30 and a minimum of 0x30.
        Me.MaximumSize = New Size(Screen.PrimaryScreen.WorkingArea.Width, Panel_BarraIntestazione.Size.Height)
        Me.MinimumSize = New Size(0, Panel_BarraIntestazione.Size.Height)

        ' The parent's Icon must be set, because it is converted to a bitmap here.
        PictureBox_ImmagineForm.Image = Me.ParentForm.Icon.ToBitmap
        Me.Text = Me.ParentForm.Text
        Label1.Text = Me.ParentForm.Text
        Me.Font = Me.ParentForm.Font
        Label1.Font = Me.Font
        Me.Enabled = False 'Disabilito il componente in runtime
        ' DesignMode is False only at run time, so in the designer the control stays disabled and
        ' its buttons do not react.
        If Me.DesignMode = False Then Me.Enabled = True

        ' With no control box on the parent, all three buttons are hidden.
        If Me.ParentForm.ControlBox = False Then
            PictureBox_Maximize.Visible = False
            PictureBox_Minimize.Visible = False
            PictureBox_Close.Visible = False
        End If

        ' If both boxes are off, minimize and maximize are hidden while close stays. If only one
        ' box is off, its button stays visible, but its panel is disabled and it shows a disabled
        ' image.
        If Me.ParentForm.MaximizeBox = False And Me.ParentForm.MinimizeBox = False Then
            PictureBox_Maximize.Visible = False
            PictureBox_Minimize.Visible = False
        Else
            If Me.ParentForm.MaximizeBox = False Then
                Panel_Maximize.Enabled = False
                ' The disabled image follows the state the parent starts in, either maximize or
                ' restore.
                If Me.ParentForm.WindowState = FormWindowState.Normal Then
                    PictureBox_Maximize.Image = My.Resources.MaximizeDisabled
                End If
                If Me.ParentForm.WindowState = FormWindowState.Maximized Then
                    PictureBox_Maximize.Image = My.Resources.RestoreDisabled
                End If
            Else
                If Me.ParentForm.WindowState = FormWindowState.Normal Then
                    PictureBox_Maximize.Image = My.Resources.MaximizeUp
                End If
                If Me.ParentForm.WindowState = FormWindowState.Maximized Then
                    PictureBox_Maximize.Image = My.Resources.RestoreUp
                End If
            End If
            If Me.ParentForm.MinimizeBox = False Then
                Panel_Minimize.Enabled = False
                PictureBox_Minimize.Image = My.Resources.MinimizeDisabled
            End If
        End If


    End Sub
    Private Sub UserControl1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Repeated on every paint so the bar stays at the back of the z-order and keeps the top
        ' docking slot after other controls are added or reordered.
        Me.SendToBack()
    End Sub
    '*************** button close
    Private Sub PictureBox_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Close.Click
        ' Closing goes through the parent's normal Close, so its closing events still run.
        Me.ParentForm.Close() 'chiudo form
    End Sub
    '*************** button minimize
    Private Sub PictureBox_Minimize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Minimize.Click
        Me.ParentForm.WindowState = FormWindowState.Minimized
    End Sub
    '*************** button maximize
    Private Sub PictureBox_Maximize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Maximize.Click
        ' The click toggles between Normal and Maximized and shows the hover image of the new
        ' state, because the cursor is still over the button. A minimized parent matches neither
        ' branch.
        If Me.ParentForm.WindowState = FormWindowState.Normal Then
            Me.ParentForm.WindowState = FormWindowState.Maximized
            PictureBox_Maximize.Image = My.Resources.RestoreMouse
        ElseIf Me.ParentForm.WindowState = FormWindowState.Maximized Then
            Me.ParentForm.WindowState = FormWindowState.Normal
            PictureBox_Maximize.Image = My.Resources.MaximizeMouse
        End If
    End Sub

    ''' <summary>
    ''' Defaults to True. It is checked only on mouse down, so turning it off does not stop a drag
    ''' that has already started.
    ''' </summary>
    Private _Moveable As Boolean = True

    ''' <summary>
    ''' Get or Set the Moveability Form flag
    ''' </summary>
    <ComponentModel.Browsable(True)> _
<ComponentModel.Category("SkinnerSettings")> _
<ComponentModel.Description("Get or Set the Moveability Form flag")> _
<ComponentModel.DefaultValue(GetType(Boolean), "True")> _
<ComponentModel.RefreshProperties(ComponentModel.RefreshProperties.All)> _
Public Overridable Property Moveable() As Boolean 'viene usata la parola chiave overridable per permetterel ‘override della proprietà
        Get
            Return Me._Moveable
        End Get
        Set(ByVal Value As Boolean)
            Me._Moveable = Value
        End Set
    End Property
    '*************** moveale form
    Private Sub Panel_BarraIntestazione_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_BarraIntestazione.MouseDown
        ' The three mouse-down handlers share the same logic, so a drag can start from the bar,
        ' the label or the icon.
        If _Moveable Then
            bit = 1
            p1 = Me.ParentForm.Location
            p2 = e.Location
        End If
    End Sub
    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        If _Moveable Then
            bit = 1
            p1 = Me.ParentForm.Location
            p2 = e.Location
        End If
    End Sub
    Private Sub PictureBox_ImmagineForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_ImmagineForm.MouseDown
        If _Moveable Then
            bit = 1
            p1 = Me.ParentForm.Location
            p2 = e.Location
        End If
    End Sub
    '*************** moveable form
    Private Sub Panel_BarraIntestazione_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_BarraIntestazione.MouseMove
        ' Moves happen only in the Normal state, so a maximized form cannot be dragged. With
        ' p2=(40,10) and a move reported at (45,12), a parent at (100,100) goes to (105,102). The
        ' control moves with the form, so the next event is measured against the new position and
        ' each event adds only the latest increment.
        If Me.ParentForm.WindowState = FormWindowState.Normal Then
            If bit = 1 Then
                With Me.ParentForm
                    .Location = .Location + (e.Location - p2)
                End With
            End If
        End If
    End Sub
    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        If Me.ParentForm.WindowState = FormWindowState.Normal Then
            If bit = 1 Then
                With Me.ParentForm
                    .Location = .Location + (e.Location - p2)
                End With
            End If
        End If
    End Sub
    Private Sub PictureBox_ImmagineForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_ImmagineForm.MouseMove
        If Me.ParentForm.WindowState = FormWindowState.Normal Then
            If bit = 1 Then
                With Me.ParentForm
                    .Location = .Location + (e.Location - p2)
                End With
            End If
        End If
    End Sub
    Private Sub Panel_BarraIntestazione_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_BarraIntestazione.MouseUp
        ' Clearing the flag ends the drag. The same clearing is repeated for the label and the
        ' icon, so a release on any surface disarms it.
        bit = 0
    End Sub
    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        bit = 0
    End Sub
    Private Sub PictureBox_ImmagineForm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_ImmagineForm.MouseUp
        bit = 0
    End Sub

#Region " Customize Properties "
    '*************** Font
    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(value As Font)
            ' The font is mirrored to Label1 so the caption text follows it.
            MyBase.Font = value
            Label1.Font = value
        End Set
    End Property
    '*************** Text
    <ComponentModel.Bindable(True), _
     ComponentModel.Browsable(True), _
     ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible), _
     ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Always)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            ' The text is mirrored to Label1. The attributes above expose Text in the designer's
            ' property grid, where a user control normally hides it.
            MyBase.Text = value
            Label1.Text = value
        End Set
    End Property
    '*************** backcolor
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            ' The back colour passes straight to the base control, and Label1 is not touched.
            MyBase.BackColor = value
        End Set
    End Property
    '*************** forecolor
    Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As Color)
            MyBase.ForeColor = value
            ' The fore colour is mirrored to Label1 so the caption colour follows the control's.
            Label1.ForeColor = value
        End Set
    End Property
#End Region

End Class
