<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_PicSoglie
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox_Soglie = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox_Soglie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox_Soglie
        '
        Me.PictureBox_Soglie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Soglie.Image = My.Resources.Resources.Grafico_Soglie
        Me.PictureBox_Soglie.Name = "PictureBox_Soglie"
        Me.PictureBox_Soglie.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'Form_PicSoglie
        '
        Me.ClientSize = New System.Drawing.Size(480, 320)
        Me.Controls.Add(Me.PictureBox_Soglie)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_PicSoglie"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.PictureBox_Soglie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox_Soglie As System.Windows.Forms.PictureBox
End Class
