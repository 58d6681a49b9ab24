<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Application_Form
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip_File = New System.Windows.Forms.ToolStrip()
        Me.ApriToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SalvaToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Panel_Pulsanti = New System.Windows.Forms.Panel()
        Me.ToolStrip_File.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip_File
        '
        Me.ToolStrip_File.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApriToolStripButton, Me.SalvaToolStripButton})
        Me.ToolStrip_File.Name = "ToolStrip_File"
        '
        'ApriToolStripButton
        '
        Me.ApriToolStripButton.Name = "ApriToolStripButton"
        Me.ApriToolStripButton.Text = "Apri"
        '
        'SalvaToolStripButton
        '
        Me.SalvaToolStripButton.Name = "SalvaToolStripButton"
        Me.SalvaToolStripButton.Text = "Salva"
        '
        'Panel_Pulsanti
        '
        Me.Panel_Pulsanti.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel_Pulsanti.Name = "Panel_Pulsanti"
        Me.Panel_Pulsanti.Width = 200
        '
        'Application_Form
        '
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.Panel_Pulsanti)
        Me.Controls.Add(Me.ToolStrip_File)
        Me.Name = "Application_Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BY11250 Config Editor"
        Me.ToolStrip_File.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip_File As System.Windows.Forms.ToolStrip
    Friend WithEvents ApriToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalvaToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel_Pulsanti As System.Windows.Forms.Panel
End Class
