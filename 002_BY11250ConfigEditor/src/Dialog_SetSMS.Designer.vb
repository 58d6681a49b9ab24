<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_SetSMS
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
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dialog_SetSMS))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label_LunghMessg = New System.Windows.Forms.Label()
        Me.Label_CarDisp = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button_InsertPOD = New System.Windows.Forms.Button()
        Me.Label_POD = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RichTextBox_SMS = New System.Windows.Forms.RichTextBox()
        Me.Label_PosCursore = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_InsertEnd = New System.Windows.Forms.Button()
        Me.Button_InsertReset = New System.Windows.Forms.Button()
        Me.Button_InsertOutput = New System.Windows.Forms.Button()
        Me.Button_InsertInput = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label_LunghMessg
        '
        Me.Label_LunghMessg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label_LunghMessg, "Label_LunghMessg")
        Me.Label_LunghMessg.Name = "Label_LunghMessg"
        '
        'Label_CarDisp
        '
        Me.Label_CarDisp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label_CarDisp, "Label_CarDisp")
        Me.Label_CarDisp.Name = "Label_CarDisp"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Button_InsertPOD
        '
        resources.ApplyResources(Me.Button_InsertPOD, "Button_InsertPOD")
        Me.Button_InsertPOD.Name = "Button_InsertPOD"
        Me.Button_InsertPOD.UseVisualStyleBackColor = True
        '
        'Label_POD
        '
        Me.Label_POD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label_POD, "Label_POD")
        Me.Label_POD.Name = "Label_POD"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'RichTextBox_SMS
        '
        resources.ApplyResources(Me.RichTextBox_SMS, "RichTextBox_SMS")
        Me.RichTextBox_SMS.Name = "RichTextBox_SMS"
        '
        'Label_PosCursore
        '
        Me.Label_PosCursore.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label_PosCursore, "Label_PosCursore")
        Me.Label_PosCursore.Name = "Label_PosCursore"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Button_InsertEnd)
        Me.Panel1.Controls.Add(Me.Button_InsertReset)
        Me.Panel1.Controls.Add(Me.Button_InsertOutput)
        Me.Panel1.Controls.Add(Me.Button_InsertInput)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label_POD)
        Me.Panel1.Controls.Add(Me.Button_InsertPOD)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Button_InsertEnd
        '
        resources.ApplyResources(Me.Button_InsertEnd, "Button_InsertEnd")
        Me.Button_InsertEnd.Name = "Button_InsertEnd"
        Me.Button_InsertEnd.UseVisualStyleBackColor = True
        '
        'Button_InsertReset
        '
        resources.ApplyResources(Me.Button_InsertReset, "Button_InsertReset")
        Me.Button_InsertReset.Name = "Button_InsertReset"
        Me.Button_InsertReset.UseVisualStyleBackColor = True
        '
        'Button_InsertOutput
        '
        resources.ApplyResources(Me.Button_InsertOutput, "Button_InsertOutput")
        Me.Button_InsertOutput.Name = "Button_InsertOutput"
        Me.Button_InsertOutput.UseVisualStyleBackColor = True
        '
        'Button_InsertInput
        '
        resources.ApplyResources(Me.Button_InsertInput, "Button_InsertInput")
        Me.Button_InsertInput.Name = "Button_InsertInput"
        Me.Button_InsertInput.UseVisualStyleBackColor = True
        '
        'Dialog_SetSMS
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label_PosCursore)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.RichTextBox_SMS)
        Me.Controls.Add(Me.Label_CarDisp)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label_LunghMessg)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_SetSMS"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label_LunghMessg As System.Windows.Forms.Label
    Friend WithEvents Label_CarDisp As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button_InsertPOD As System.Windows.Forms.Button
    Friend WithEvents Label_POD As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox_SMS As System.Windows.Forms.RichTextBox
    Friend WithEvents Label_PosCursore As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button_InsertEnd As System.Windows.Forms.Button
    Friend WithEvents Button_InsertReset As System.Windows.Forms.Button
    Friend WithEvents Button_InsertOutput As System.Windows.Forms.Button
    Friend WithEvents Button_InsertInput As System.Windows.Forms.Button

End Class
