<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_EnterPIN
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents EnterPINLabel As System.Windows.Forms.Label
    Friend WithEvents AttemptsLabel As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_EnterPIN))
        Me.EnterPINLabel = New System.Windows.Forms.Label()
        Me.AttemptsLabel = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.NumAttemptsLabel = New System.Windows.Forms.Label()
        Me.TextBox_OldPIN = New System.Windows.Forms.TextBox()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel_NewPIN = New System.Windows.Forms.Panel()
        Me.TextBox_NewPIN2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox_NewPIN1 = New System.Windows.Forms.TextBox()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_NewPIN.SuspendLayout()
        Me.SuspendLayout()
        '
        'EnterPINLabel
        '
        resources.ApplyResources(Me.EnterPINLabel, "EnterPINLabel")
        Me.EnterPINLabel.Name = "EnterPINLabel"
        '
        'AttemptsLabel
        '
        resources.ApplyResources(Me.AttemptsLabel, "AttemptsLabel")
        Me.AttemptsLabel.Name = "AttemptsLabel"
        '
        'OK
        '
        resources.ApplyResources(Me.OK, "OK")
        Me.OK.Name = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.Cancel, "Cancel")
        Me.Cancel.Name = "Cancel"
        '
        'NumAttemptsLabel
        '
        resources.ApplyResources(Me.NumAttemptsLabel, "NumAttemptsLabel")
        Me.NumAttemptsLabel.Name = "NumAttemptsLabel"
        '
        'TextBox_OldPIN
        '
        resources.ApplyResources(Me.TextBox_OldPIN, "TextBox_OldPIN")
        Me.TextBox_OldPIN.Name = "TextBox_OldPIN"
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BackgroundImage = My.Resources.Resources.Locked_SimCard
        resources.ApplyResources(Me.LogoPictureBox, "LogoPictureBox")
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.TabStop = False
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Panel_NewPIN
        '
        Me.Panel_NewPIN.Controls.Add(Me.TextBox_NewPIN2)
        Me.Panel_NewPIN.Controls.Add(Me.Label3)
        Me.Panel_NewPIN.Controls.Add(Me.Label4)
        Me.Panel_NewPIN.Controls.Add(Me.TextBox_NewPIN1)
        resources.ApplyResources(Me.Panel_NewPIN, "Panel_NewPIN")
        Me.Panel_NewPIN.Name = "Panel_NewPIN"
        '
        'TextBox_NewPIN2
        '
        resources.ApplyResources(Me.TextBox_NewPIN2, "TextBox_NewPIN2")
        Me.TextBox_NewPIN2.Name = "TextBox_NewPIN2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TextBox_NewPIN1
        '
        resources.ApplyResources(Me.TextBox_NewPIN1, "TextBox_NewPIN1")
        Me.TextBox_NewPIN1.Name = "TextBox_NewPIN1"
        '
        'Form_EnterPIN
        '
        Me.AcceptButton = Me.OK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.Controls.Add(Me.Panel_NewPIN)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TextBox_OldPIN)
        Me.Controls.Add(Me.NumAttemptsLabel)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.AttemptsLabel)
        Me.Controls.Add(Me.EnterPINLabel)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_EnterPIN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_NewPIN.ResumeLayout(False)
        Me.Panel_NewPIN.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NumAttemptsLabel As System.Windows.Forms.Label
    Friend WithEvents TextBox_OldPIN As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel_NewPIN As System.Windows.Forms.Panel
    Friend WithEvents TextBox_NewPIN2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox_NewPIN1 As System.Windows.Forms.TextBox
End Class
