<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_SceltaUpdate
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata nella finestra di progettazione.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RB_ProgMem_I2C = New System.Windows.Forms.RadioButton
        Me.RB_I2C = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RB_NOI2C = New System.Windows.Forms.RadioButton
        Me.RB_ProgMem = New System.Windows.Forms.RadioButton
        Me.BTN_Ok = New System.Windows.Forms.Button
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.RB_ProgMem_DataMem_I2C = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB_ProgMem_DataMem_I2C)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(302, 38)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SAFE Mode"
        '
        'RB_ProgMem_I2C
        '
        Me.RB_ProgMem_I2C.AutoSize = True
        Me.RB_ProgMem_I2C.Location = New System.Drawing.Point(9, 35)
        Me.RB_ProgMem_I2C.Name = "RB_ProgMem_I2C"
        Me.RB_ProgMem_I2C.Size = New System.Drawing.Size(279, 17)
        Me.RB_ProgMem_I2C.TabIndex = 2
        Me.RB_ProgMem_I2C.TabStop = True
        Me.RB_ProgMem_I2C.Text = "Preserve User Parameters - Update Extended memory"
        Me.RB_ProgMem_I2C.UseVisualStyleBackColor = True
        '
        'RB_I2C
        '
        Me.RB_I2C.AutoSize = True
        Me.RB_I2C.Location = New System.Drawing.Point(9, 71)
        Me.RB_I2C.Name = "RB_I2C"
        Me.RB_I2C.Size = New System.Drawing.Size(169, 17)
        Me.RB_I2C.TabIndex = 3
        Me.RB_I2C.TabStop = True
        Me.RB_I2C.Text = "Update Extended memory only"
        Me.RB_I2C.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RB_NOI2C)
        Me.GroupBox2.Controls.Add(Me.RB_ProgMem)
        Me.GroupBox2.Controls.Add(Me.RB_I2C)
        Me.GroupBox2.Controls.Add(Me.RB_ProgMem_I2C)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 55)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(302, 94)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "UNSAFE Mode"
        '
        'RB_NOI2C
        '
        Me.RB_NOI2C.AutoSize = True
        Me.RB_NOI2C.Location = New System.Drawing.Point(9, 53)
        Me.RB_NOI2C.Name = "RB_NOI2C"
        Me.RB_NOI2C.Size = New System.Drawing.Size(176, 17)
        Me.RB_NOI2C.TabIndex = 5
        Me.RB_NOI2C.TabStop = True
        Me.RB_NOI2C.Text = "Preserve Extended memory only"
        Me.RB_NOI2C.UseVisualStyleBackColor = True
        '
        'RB_ProgMem
        '
        Me.RB_ProgMem.AutoSize = True
        Me.RB_ProgMem.Location = New System.Drawing.Point(9, 17)
        Me.RB_ProgMem.Name = "RB_ProgMem"
        Me.RB_ProgMem.Size = New System.Drawing.Size(286, 17)
        Me.RB_ProgMem.TabIndex = 4
        Me.RB_ProgMem.TabStop = True
        Me.RB_ProgMem.Text = "Preserve User Parameters - Preserve Extended memory"
        Me.RB_ProgMem.UseVisualStyleBackColor = True
        '
        'BTN_Ok
        '
        Me.BTN_Ok.Location = New System.Drawing.Point(122, 155)
        Me.BTN_Ok.Name = "BTN_Ok"
        Me.BTN_Ok.Size = New System.Drawing.Size(90, 28)
        Me.BTN_Ok.TabIndex = 5
        Me.BTN_Ok.Text = "OK"
        Me.BTN_Ok.UseVisualStyleBackColor = True
        '
        'BTN_Help
        '
        Me.BTN_Help.Location = New System.Drawing.Point(218, 155)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.Size = New System.Drawing.Size(90, 28)
        Me.BTN_Help.TabIndex = 6
        Me.BTN_Help.Text = "?"
        Me.BTN_Help.UseVisualStyleBackColor = True
        '
        'RB_ProgMem_DataMem_I2C
        '
        Me.RB_ProgMem_DataMem_I2C.AutoSize = True
        Me.RB_ProgMem_DataMem_I2C.Location = New System.Drawing.Point(9, 14)
        Me.RB_ProgMem_DataMem_I2C.Name = "RB_ProgMem_DataMem_I2C"
        Me.RB_ProgMem_DataMem_I2C.Size = New System.Drawing.Size(150, 17)
        Me.RB_ProgMem_DataMem_I2C.TabIndex = 0
        Me.RB_ProgMem_DataMem_I2C.TabStop = True
        Me.RB_ProgMem_DataMem_I2C.Text = "FULL Update (Safe Mode)"
        Me.RB_ProgMem_DataMem_I2C.UseVisualStyleBackColor = True
        '
        'Form_SceltaUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(312, 186)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Ok)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Form_SceltaAzione"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Action"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_ProgMem_I2C As System.Windows.Forms.RadioButton
    Friend WithEvents RB_I2C As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_ProgMem As System.Windows.Forms.RadioButton
    Friend WithEvents BTN_Ok As System.Windows.Forms.Button
    Friend WithEvents BTN_Help As System.Windows.Forms.Button
    Friend WithEvents RB_NOI2C As System.Windows.Forms.RadioButton
    Friend WithEvents RB_ProgMem_DataMem_I2C As System.Windows.Forms.RadioButton
End Class
