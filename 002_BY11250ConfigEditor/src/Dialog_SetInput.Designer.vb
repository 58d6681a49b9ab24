<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_SetInput
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dialog_SetInput))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CB_Bit7 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit6 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit5 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit4 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit3 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit2 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit1 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit0 = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TB_DelayOn_Input = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TB_DelayOff_Input = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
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
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.CB_Bit7)
        Me.Panel1.Controls.Add(Me.CB_Bit6)
        Me.Panel1.Controls.Add(Me.CB_Bit5)
        Me.Panel1.Controls.Add(Me.CB_Bit4)
        Me.Panel1.Controls.Add(Me.CB_Bit3)
        Me.Panel1.Controls.Add(Me.CB_Bit2)
        Me.Panel1.Controls.Add(Me.CB_Bit1)
        Me.Panel1.Controls.Add(Me.CB_Bit0)
        Me.Panel1.Name = "Panel1"
        '
        'CB_Bit7
        '
        resources.ApplyResources(Me.CB_Bit7, "CB_Bit7")
        Me.CB_Bit7.Name = "CB_Bit7"
        Me.CB_Bit7.Tag = "7"
        Me.CB_Bit7.UseVisualStyleBackColor = True
        '
        'CB_Bit6
        '
        resources.ApplyResources(Me.CB_Bit6, "CB_Bit6")
        Me.CB_Bit6.Name = "CB_Bit6"
        Me.CB_Bit6.Tag = "6"
        Me.CB_Bit6.UseVisualStyleBackColor = True
        '
        'CB_Bit5
        '
        resources.ApplyResources(Me.CB_Bit5, "CB_Bit5")
        Me.CB_Bit5.Name = "CB_Bit5"
        Me.CB_Bit5.Tag = "5"
        Me.CB_Bit5.UseVisualStyleBackColor = True
        '
        'CB_Bit4
        '
        resources.ApplyResources(Me.CB_Bit4, "CB_Bit4")
        Me.CB_Bit4.Name = "CB_Bit4"
        Me.CB_Bit4.Tag = "4"
        Me.CB_Bit4.UseVisualStyleBackColor = True
        '
        'CB_Bit3
        '
        resources.ApplyResources(Me.CB_Bit3, "CB_Bit3")
        Me.CB_Bit3.Name = "CB_Bit3"
        Me.CB_Bit3.Tag = "3"
        Me.CB_Bit3.UseVisualStyleBackColor = True
        '
        'CB_Bit2
        '
        resources.ApplyResources(Me.CB_Bit2, "CB_Bit2")
        Me.CB_Bit2.Name = "CB_Bit2"
        Me.CB_Bit2.Tag = "2"
        Me.CB_Bit2.UseVisualStyleBackColor = True
        '
        'CB_Bit1
        '
        resources.ApplyResources(Me.CB_Bit1, "CB_Bit1")
        Me.CB_Bit1.Name = "CB_Bit1"
        Me.CB_Bit1.Tag = "1"
        Me.CB_Bit1.UseVisualStyleBackColor = True
        '
        'CB_Bit0
        '
        resources.ApplyResources(Me.CB_Bit0, "CB_Bit0")
        Me.CB_Bit0.Name = "CB_Bit0"
        Me.CB_Bit0.Tag = "0"
        Me.CB_Bit0.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.TB_DelayOn_Input)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Name = "Panel2"
        '
        'TB_DelayOn_Input
        '
        resources.ApplyResources(Me.TB_DelayOn_Input, "TB_DelayOn_Input")
        Me.TB_DelayOn_Input.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TB_DelayOn_Input.Name = "TB_DelayOn_Input"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.TB_DelayOff_Input)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Name = "Panel3"
        '
        'TB_DelayOff_Input
        '
        resources.ApplyResources(Me.TB_DelayOff_Input, "TB_DelayOff_Input")
        Me.TB_DelayOff_Input.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TB_DelayOff_Input.Name = "TB_DelayOff_Input"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Dialog_SetInput
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_SetInput"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_DelayOff_Input As System.Windows.Forms.TextBox
    Friend WithEvents TB_DelayOn_Input As System.Windows.Forms.TextBox
    Friend WithEvents CB_Bit7 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit6 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit5 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit4 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit3 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit2 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit1 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit0 As System.Windows.Forms.CheckBox
End Class
