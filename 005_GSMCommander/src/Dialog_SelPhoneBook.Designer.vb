<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_SelPhoneBook
    Inherits System.Windows.Forms.Form

    'Il form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.RadioButton_MC = New System.Windows.Forms.RadioButton
        Me.RadioButton_RC = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton_LD = New System.Windows.Forms.RadioButton
        Me.RadioButton_LA = New System.Windows.Forms.RadioButton
        Me.RadioButton_ME = New System.Windows.Forms.RadioButton
        Me.RadioButton_SM = New System.Windows.Forms.RadioButton
        Me.RadioButton_FD = New System.Windows.Forms.RadioButton
        Me.RadioButton_ON = New System.Windows.Forms.RadioButton
        Me.RadioButton_BN = New System.Windows.Forms.RadioButton
        Me.RadioButton_SD = New System.Windows.Forms.RadioButton
        Me.RadioButton_VM = New System.Windows.Forms.RadioButton
        Me.RadioButton_EN = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(179, 330)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annulla"
        '
        'RadioButton_MC
        '
        Me.RadioButton_MC.AutoSize = True
        Me.RadioButton_MC.Location = New System.Drawing.Point(27, 20)
        Me.RadioButton_MC.Name = "RadioButton_MC"
        Me.RadioButton_MC.Size = New System.Drawing.Size(232, 17)
        Me.RadioButton_MC.TabIndex = 1
        Me.RadioButton_MC.TabStop = True
        Me.RadioButton_MC.Tag = "MC"
        Me.RadioButton_MC.Text = "MC [missed (unanswered received) calls list]"
        Me.RadioButton_MC.UseVisualStyleBackColor = True
        '
        'RadioButton_RC
        '
        Me.RadioButton_RC.AutoSize = True
        Me.RadioButton_RC.Location = New System.Drawing.Point(27, 43)
        Me.RadioButton_RC.Name = "RadioButton_RC"
        Me.RadioButton_RC.Size = New System.Drawing.Size(129, 17)
        Me.RadioButton_RC.TabIndex = 2
        Me.RadioButton_RC.TabStop = True
        Me.RadioButton_RC.Tag = "RC"
        Me.RadioButton_RC.Text = "RC [received calls list]"
        Me.RadioButton_RC.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(27, 66)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(116, 17)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Tag = "DC"
        Me.RadioButton1.Text = "DC [dialed calls list]"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton_LD
        '
        Me.RadioButton_LD.AutoSize = True
        Me.RadioButton_LD.Location = New System.Drawing.Point(27, 89)
        Me.RadioButton_LD.Name = "RadioButton_LD"
        Me.RadioButton_LD.Size = New System.Drawing.Size(179, 17)
        Me.RadioButton_LD.TabIndex = 4
        Me.RadioButton_LD.TabStop = True
        Me.RadioButton_LD.Tag = "LD"
        Me.RadioButton_LD.Text = "LD [SIM last-dialing-phone book]"
        Me.RadioButton_LD.UseVisualStyleBackColor = True
        '
        'RadioButton_LA
        '
        Me.RadioButton_LA.AutoSize = True
        Me.RadioButton_LA.Location = New System.Drawing.Point(27, 112)
        Me.RadioButton_LA.Name = "RadioButton_LA"
        Me.RadioButton_LA.Size = New System.Drawing.Size(136, 17)
        Me.RadioButton_LA.TabIndex = 5
        Me.RadioButton_LA.TabStop = True
        Me.RadioButton_LA.Tag = "LA"
        Me.RadioButton_LA.Text = "LA [Last Number All list]"
        Me.RadioButton_LA.UseVisualStyleBackColor = True
        '
        'RadioButton_ME
        '
        Me.RadioButton_ME.AutoSize = True
        Me.RadioButton_ME.Location = New System.Drawing.Point(27, 135)
        Me.RadioButton_ME.Name = "RadioButton_ME"
        Me.RadioButton_ME.Size = New System.Drawing.Size(123, 17)
        Me.RadioButton_ME.TabIndex = 6
        Me.RadioButton_ME.TabStop = True
        Me.RadioButton_ME.Tag = "ME"
        Me.RadioButton_ME.Text = "ME [ME phonebook]"
        Me.RadioButton_ME.UseVisualStyleBackColor = True
        '
        'RadioButton_SM
        '
        Me.RadioButton_SM.AutoSize = True
        Me.RadioButton_SM.Location = New System.Drawing.Point(27, 158)
        Me.RadioButton_SM.Name = "RadioButton_SM"
        Me.RadioButton_SM.Size = New System.Drawing.Size(156, 17)
        Me.RadioButton_SM.TabIndex = 7
        Me.RadioButton_SM.TabStop = True
        Me.RadioButton_SM.Tag = "SM"
        Me.RadioButton_SM.Text = "SM [SIM/UICC phonebook]"
        Me.RadioButton_SM.UseVisualStyleBackColor = True
        '
        'RadioButton_FD
        '
        Me.RadioButton_FD.AutoSize = True
        Me.RadioButton_FD.Enabled = False
        Me.RadioButton_FD.Location = New System.Drawing.Point(27, 181)
        Me.RadioButton_FD.Name = "RadioButton_FD"
        Me.RadioButton_FD.Size = New System.Drawing.Size(173, 17)
        Me.RadioButton_FD.TabIndex = 8
        Me.RadioButton_FD.TabStop = True
        Me.RadioButton_FD.Tag = "FD"
        Me.RadioButton_FD.Text = "FD [SIM fix dialing-phone book]"
        Me.RadioButton_FD.UseVisualStyleBackColor = True
        '
        'RadioButton_ON
        '
        Me.RadioButton_ON.AutoSize = True
        Me.RadioButton_ON.Location = New System.Drawing.Point(27, 204)
        Me.RadioButton_ON.Name = "RadioButton_ON"
        Me.RadioButton_ON.Size = New System.Drawing.Size(309, 17)
        Me.RadioButton_ON.TabIndex = 9
        Me.RadioButton_ON.TabStop = True
        Me.RadioButton_ON.Tag = "ON"
        Me.RadioButton_ON.Text = "ON [SIM (or MT) own numbers (MSISDNs) list, +CNUM also]"
        Me.RadioButton_ON.UseVisualStyleBackColor = True
        '
        'RadioButton_BN
        '
        Me.RadioButton_BN.AutoSize = True
        Me.RadioButton_BN.Enabled = False
        Me.RadioButton_BN.Location = New System.Drawing.Point(27, 227)
        Me.RadioButton_BN.Name = "RadioButton_BN"
        Me.RadioButton_BN.Size = New System.Drawing.Size(170, 17)
        Me.RadioButton_BN.TabIndex = 10
        Me.RadioButton_BN.TabStop = True
        Me.RadioButton_BN.Tag = "BN"
        Me.RadioButton_BN.Text = "BN [SIM barred dialed number]"
        Me.RadioButton_BN.UseVisualStyleBackColor = True
        '
        'RadioButton_SD
        '
        Me.RadioButton_SD.AutoSize = True
        Me.RadioButton_SD.Location = New System.Drawing.Point(27, 250)
        Me.RadioButton_SD.Name = "RadioButton_SD"
        Me.RadioButton_SD.Size = New System.Drawing.Size(162, 17)
        Me.RadioButton_SD.TabIndex = 11
        Me.RadioButton_SD.TabStop = True
        Me.RadioButton_SD.Tag = "SD"
        Me.RadioButton_SD.Text = "SD [SIM service dial number]"
        Me.RadioButton_SD.UseVisualStyleBackColor = True
        '
        'RadioButton_VM
        '
        Me.RadioButton_VM.AutoSize = True
        Me.RadioButton_VM.Enabled = False
        Me.RadioButton_VM.Location = New System.Drawing.Point(27, 273)
        Me.RadioButton_VM.Name = "RadioButton_VM"
        Me.RadioButton_VM.Size = New System.Drawing.Size(136, 17)
        Me.RadioButton_VM.TabIndex = 12
        Me.RadioButton_VM.TabStop = True
        Me.RadioButton_VM.Tag = "VM"
        Me.RadioButton_VM.Text = "VM [SIM voice mailbox]"
        Me.RadioButton_VM.UseVisualStyleBackColor = True
        '
        'RadioButton_EN
        '
        Me.RadioButton_EN.AutoSize = True
        Me.RadioButton_EN.Location = New System.Drawing.Point(27, 296)
        Me.RadioButton_EN.Name = "RadioButton_EN"
        Me.RadioButton_EN.Size = New System.Drawing.Size(198, 17)
        Me.RadioButton_EN.TabIndex = 13
        Me.RadioButton_EN.TabStop = True
        Me.RadioButton_EN.Tag = "EN"
        Me.RadioButton_EN.Text = "EN [SIM (or MT) emergency number]"
        Me.RadioButton_EN.UseVisualStyleBackColor = True
        '
        'Dialog_SelPhoneBook
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(337, 371)
        Me.Controls.Add(Me.RadioButton_EN)
        Me.Controls.Add(Me.RadioButton_VM)
        Me.Controls.Add(Me.RadioButton_SD)
        Me.Controls.Add(Me.RadioButton_BN)
        Me.Controls.Add(Me.RadioButton_ON)
        Me.Controls.Add(Me.RadioButton_FD)
        Me.Controls.Add(Me.RadioButton_SM)
        Me.Controls.Add(Me.RadioButton_ME)
        Me.Controls.Add(Me.RadioButton_LA)
        Me.Controls.Add(Me.RadioButton_LD)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.RadioButton_RC)
        Me.Controls.Add(Me.RadioButton_MC)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_SelPhoneBook"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dialog_SelPhoneBook"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RadioButton_MC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_RC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_LD As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_LA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_ME As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_SM As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_FD As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_ON As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_BN As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_SD As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_VM As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_EN As System.Windows.Forms.RadioButton
End Class
