<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Terminal
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip_Porta = New System.Windows.Forms.ToolStrip()
        Me.Combo_SelCOM = New System.Windows.Forms.ToolStripComboBox()
        Me.Combo_Bitrate = New System.Windows.Forms.ToolStripComboBox()
        Me.ConnettiToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BarraDiStato = New System.Windows.Forms.StatusStrip()
        Me.Panel_Pulsanti = New System.Windows.Forms.Panel()
        Me.TextBox_DeviceInfo = New System.Windows.Forms.TextBox()
        Me.ToolStrip_Porta.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip_Porta
        '
        Me.ToolStrip_Porta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Combo_SelCOM, Me.Combo_Bitrate, Me.ConnettiToolStripButton})
        Me.ToolStrip_Porta.Name = "ToolStrip_Porta"
        '
        'Combo_SelCOM
        '
        Me.Combo_SelCOM.Name = "Combo_SelCOM"
        Me.Combo_SelCOM.Size = New System.Drawing.Size(160, 25)
        '
        'Combo_Bitrate
        '
        Me.Combo_Bitrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Bitrate.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.Combo_Bitrate.Name = "Combo_Bitrate"
        '
        'ConnettiToolStripButton
        '
        Me.ConnettiToolStripButton.Name = "ConnettiToolStripButton"
        Me.ConnettiToolStripButton.Text = "Connetti"
        '
        'BarraDiStato
        '
        Me.BarraDiStato.Name = "BarraDiStato"
        '
        'Panel_Pulsanti
        '
        Me.Panel_Pulsanti.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel_Pulsanti.Name = "Panel_Pulsanti"
        Me.Panel_Pulsanti.Width = 200
        '
        'TextBox_DeviceInfo
        '
        Me.TextBox_DeviceInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBox_DeviceInfo.Height = 150
        Me.TextBox_DeviceInfo.Multiline = True
        Me.TextBox_DeviceInfo.Name = "TextBox_DeviceInfo"
        Me.TextBox_DeviceInfo.ReadOnly = True
        Me.TextBox_DeviceInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'Form_Terminal
        '
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.TextBox_DeviceInfo)
        Me.Controls.Add(Me.Panel_Pulsanti)
        Me.Controls.Add(Me.BarraDiStato)
        Me.Controls.Add(Me.ToolStrip_Porta)
        Me.Name = "Form_Terminal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BY11250 Configuratore"
        Me.ToolStrip_Porta.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip_Porta As System.Windows.Forms.ToolStrip
    Friend WithEvents Combo_SelCOM As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Combo_Bitrate As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ConnettiToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BarraDiStato As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel_Pulsanti As System.Windows.Forms.Panel
    Friend WithEvents TextBox_DeviceInfo As System.Windows.Forms.TextBox
End Class
