<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Boot_18F
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form sovrascrive il metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Text_NomeFile As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripFile As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_Open As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip_File As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripDevice As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_Connect As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip_Device As System.Windows.Forms.StatusStrip
    Friend WithEvents TSSB_Led_TX As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSSB_Led_RX As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSSB_Led_ERR As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSSB_Bar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSSB_PortaCom As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSSB_SpeedCom As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSB_Backup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents File_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PROGBAR_Device As System.Windows.Forms.ProgressBar
    Friend WithEvents LB_DeviceStatus As System.Windows.Forms.Label
    Friend WithEvents LB_FileStatus As System.Windows.Forms.Label
    Friend WithEvents TSB_UpdateAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_VerifyAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_Go As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Device_MEM_Picture As System.Windows.Forms.PictureBox
    Friend WithEvents Device_CPU_Picture As System.Windows.Forms.PictureBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ContextMenuStrip_CPU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CPU_Go As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CPU_Disconnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CPU_Backup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Device_ADD_Picture As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TSMI_CPU_VerifyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CPU_Update As System.Windows.Forms.ToolStripMenuItem
    Private DGrid_File As New System.Windows.Forms.DataGridView
    Private DGrid_Device As New System.Windows.Forms.DataGridView
    Public WithEvents TimerPrincipale As New Timer
    Public WithEvents TimerLedOff_Rx As New Timer
    Public WithEvents TimerImmaginiConnessione As New Timer
End Class
