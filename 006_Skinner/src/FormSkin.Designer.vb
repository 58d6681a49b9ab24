<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSkin
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSkin))
        Me.Panel_Close = New System.Windows.Forms.Panel()
        Me.PictureBox_Close = New System.Windows.Forms.PictureBox()
        Me.Panel_Maximize = New System.Windows.Forms.Panel()
        Me.PictureBox_Maximize = New System.Windows.Forms.PictureBox()
        Me.Panel_Minimize = New System.Windows.Forms.Panel()
        Me.PictureBox_Minimize = New System.Windows.Forms.PictureBox()
        Me.PictureBox_ImmagineForm = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel_BarraIntestazione = New System.Windows.Forms.Panel()
        Me.Panel_Close.SuspendLayout()
        CType(Me.PictureBox_Close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Maximize.SuspendLayout()
        CType(Me.PictureBox_Maximize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Minimize.SuspendLayout()
        CType(Me.PictureBox_Minimize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_ImmagineForm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_BarraIntestazione.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Close
        '
        Me.Panel_Close.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Close.Controls.Add(Me.PictureBox_Close)
        Me.Panel_Close.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel_Close.Location = New System.Drawing.Point(726, 0)
        Me.Panel_Close.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Close.Name = "Panel_Close"
        Me.Panel_Close.Size = New System.Drawing.Size(53, 45)
        Me.Panel_Close.TabIndex = 3
        '
        'PictureBox_Close
        '
        Me.PictureBox_Close.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Close.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Close.Image = CType(resources.GetObject("PictureBox_Close.Image"), System.Drawing.Image)
        Me.PictureBox_Close.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_Close.Name = "PictureBox_Close"
        Me.PictureBox_Close.Size = New System.Drawing.Size(53, 45)
        Me.PictureBox_Close.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Close.TabIndex = 3
        Me.PictureBox_Close.TabStop = False
        '
        'Panel_Maximize
        '
        Me.Panel_Maximize.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Maximize.Controls.Add(Me.PictureBox_Maximize)
        Me.Panel_Maximize.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel_Maximize.Location = New System.Drawing.Point(673, 0)
        Me.Panel_Maximize.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Maximize.Name = "Panel_Maximize"
        Me.Panel_Maximize.Size = New System.Drawing.Size(53, 45)
        Me.Panel_Maximize.TabIndex = 4
        '
        'PictureBox_Maximize
        '
        Me.PictureBox_Maximize.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Maximize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Maximize.Image = CType(resources.GetObject("PictureBox_Maximize.Image"), System.Drawing.Image)
        Me.PictureBox_Maximize.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_Maximize.Name = "PictureBox_Maximize"
        Me.PictureBox_Maximize.Size = New System.Drawing.Size(53, 45)
        Me.PictureBox_Maximize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Maximize.TabIndex = 1
        Me.PictureBox_Maximize.TabStop = False
        '
        'Panel_Minimize
        '
        Me.Panel_Minimize.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Minimize.Controls.Add(Me.PictureBox_Minimize)
        Me.Panel_Minimize.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel_Minimize.Location = New System.Drawing.Point(620, 0)
        Me.Panel_Minimize.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Minimize.Name = "Panel_Minimize"
        Me.Panel_Minimize.Size = New System.Drawing.Size(53, 45)
        Me.Panel_Minimize.TabIndex = 5
        '
        'PictureBox_Minimize
        '
        Me.PictureBox_Minimize.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Minimize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Minimize.Image = CType(resources.GetObject("PictureBox_Minimize.Image"), System.Drawing.Image)
        Me.PictureBox_Minimize.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_Minimize.Name = "PictureBox_Minimize"
        Me.PictureBox_Minimize.Size = New System.Drawing.Size(53, 45)
        Me.PictureBox_Minimize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Minimize.TabIndex = 0
        Me.PictureBox_Minimize.TabStop = False
        '
        'PictureBox_ImmagineForm
        '
        Me.PictureBox_ImmagineForm.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_ImmagineForm.Location = New System.Drawing.Point(11, 8)
        Me.PictureBox_ImmagineForm.Name = "PictureBox_ImmagineForm"
        Me.PictureBox_ImmagineForm.Size = New System.Drawing.Size(33, 31)
        Me.PictureBox_ImmagineForm.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_ImmagineForm.TabIndex = 0
        Me.PictureBox_ImmagineForm.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(55, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Form Skinner"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel_BarraIntestazione
        '
        Me.Panel_BarraIntestazione.BackColor = System.Drawing.Color.Transparent
        Me.Panel_BarraIntestazione.Controls.Add(Me.Panel_Minimize)
        Me.Panel_BarraIntestazione.Controls.Add(Me.Panel_Maximize)
        Me.Panel_BarraIntestazione.Controls.Add(Me.Panel_Close)
        Me.Panel_BarraIntestazione.Controls.Add(Me.Label1)
        Me.Panel_BarraIntestazione.Controls.Add(Me.PictureBox_ImmagineForm)
        Me.Panel_BarraIntestazione.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_BarraIntestazione.Location = New System.Drawing.Point(0, 0)
        Me.Panel_BarraIntestazione.Name = "Panel_BarraIntestazione"
        Me.Panel_BarraIntestazione.Size = New System.Drawing.Size(779, 45)
        Me.Panel_BarraIntestazione.TabIndex = 0
        '
        'FormSkin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.BackgroundImage = My.Resources.Resources.Sfuma_Blu_01R
        Me.Controls.Add(Me.Panel_BarraIntestazione)
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = "FormSkin"
        Me.Size = New System.Drawing.Size(779, 67)
        Me.Panel_Close.ResumeLayout(False)
        CType(Me.PictureBox_Close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Maximize.ResumeLayout(False)
        CType(Me.PictureBox_Maximize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Minimize.ResumeLayout(False)
        CType(Me.PictureBox_Minimize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_ImmagineForm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_BarraIntestazione.ResumeLayout(False)
        Me.Panel_BarraIntestazione.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Close As System.Windows.Forms.Panel
    Friend WithEvents PictureBox_Close As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Maximize As System.Windows.Forms.Panel
    Friend WithEvents PictureBox_Maximize As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Minimize As System.Windows.Forms.Panel
    Friend WithEvents PictureBox_Minimize As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox_ImmagineForm As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_BarraIntestazione As System.Windows.Forms.Panel
End Class
