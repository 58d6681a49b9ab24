''' <summary>
''' A dialog that collects a four-digit PIN and, when its caption is "PIN Change", a new PIN typed
''' twice. On load it resets the shared PIN and NEWPIN values, pre-fills the old-PIN box from
''' ActivationPIN and colours an attempts counter from TentativiPIN_Rimasti. Key handlers let only
''' digits and a few control keys into the boxes, and text-change handlers enable OK only when the
''' fields are complete. OK copies the entries into PIN and NEWPIN before closing, while Cancel
''' empties them, so the caller reads the outcome from those values and DialogResult.
''' </summary>
Public Class Form_EnterPIN

#Region " PIN "
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' Salva i valori sui parametri pubblici
        PIN = TextBox_OldPIN.Text
        NEWPIN = TextBox_NewPIN1.Text
        TextBox_OldPIN.Text = ""
        TextBox_NewPIN1.Text = ""
        TextBox_NewPIN2.Text = ""
        ' Chiude il Form
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' Svuota i valori pubblici delle PIN
        PIN = ""
        NEWPIN = ""
        TextBox_OldPIN.Text = ""
        TextBox_NewPIN1.Text = ""
        TextBox_NewPIN2.Text = ""
        ' Chiude il Form
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

    Private Sub Form_EnterPIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Panel nuova Pin
        Panel_NewPIN.Visible = False
        ' The mode is chosen only by an exact caption match. Clearing the attempts count in change
        ' mode makes the counter block below hide its labels.
        If Me.Text = "PIN Change" Then
            Panel_NewPIN.Visible = True
            TentativiPIN_Rimasti = ""
        End If

        ' Azzeramento variabili delle PIN
        PIN = ""
        NEWPIN = ""

        ' Disabilitazione Bottone OK
        OK.Enabled = False

        ' Modalità Password per la Pin inserita
        TextBox_OldPIN.PasswordChar = "*"

        ' Checkbox 
        CheckBox1.Checked = False

        ' Se è attiva la riattivazione...
        TextBox_OldPIN.Text = ActivationPIN

        ' Attiva il focus sul Command
        TextBox_OldPIN.Focus()
        TextBox_OldPIN.Select()

        ' Visualizza il numero di tentativi
        AttemptsLabel.Visible = True
        NumAttemptsLabel.Visible = True
        NumAttemptsLabel.Text = TentativiPIN_Rimasti
        ' label nasconde gli attempts
        If String.IsNullOrEmpty(TentativiPIN_Rimasti) Then
            AttemptsLabel.Visible = False
            NumAttemptsLabel.Visible = False
            Return
        End If
        ' Only "3", "2" and "1" get a colour (green, yellow, red). Any other non-empty value stays
        ' visible with the label's existing background.
        If TentativiPIN_Rimasti = "3" Then
            NumAttemptsLabel.BackColor = Color.Green
            Return
        End If
        If TentativiPIN_Rimasti = "2" Then
            NumAttemptsLabel.BackColor = Color.Yellow
            Return
        End If
        If TentativiPIN_Rimasti = "1" Then
            NumAttemptsLabel.BackColor = Color.Red
            Return
        End If
    End Sub

#Region "2 - TextBox_Old"
    ' OldPIN Text Changed
    Private Sub TextBoxOldPIN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_OldPIN.TextChanged
        ' In entry mode four characters in the old box are enough. In change mode the decision
        ' goes to Check_CompleteFields, which also looks at both new boxes.
        If Not Me.Text = "PIN Change" Then
            If Len(sender.text) = 4 Then
                OK.Enabled = True
            Else
                OK.Enabled = False
            End If
        Else
            If Check_CompleteFields() = True Then
                OK.Enabled = True
            Else
                OK.Enabled = False
            End If
        End If
    End Sub
    ' Consente solo numeri 
    Private Sub TextBox_OldPIN_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_OldPIN.KeyPress
        Dim Carattere As Char = e.KeyChar
        ' A Chr(0) result marks a rejected key. Setting Handled drops it before it reaches the
        ' box, so typing lets in only digits, backspace, Enter and code 24.
        If ImmissioneTesto_DecUnsigned(Carattere) = Chr(0) Then
            e.Handled = True
        Else
        End If
    End Sub
    Private Sub TextBox_NewPIN1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_NewPIN1.KeyPress
        Dim Carattere As Char = e.KeyChar
        If ImmissioneTesto_DecUnsigned(Carattere) = Chr(0) Then
            e.Handled = True
        Else
        End If
    End Sub
#End Region

#Region "3 - TextBox_new"
    ' PIN1
    Private Sub TextBox_NewPIN1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_NewPIN1.TextChanged
        If Check_CompleteFields() = True Then
            OK.Enabled = True
        Else
            OK.Enabled = False
        End If
    End Sub
    ' PIN2
    Private Sub TextBox_NewPIN2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_NewPIN2.KeyPress
        Dim Carattere As Char = e.KeyChar
        If ImmissioneTesto_DecUnsigned(Carattere) = Chr(0) Then
            e.Handled = True
        Else
        End If
    End Sub
    Private Sub TextBox_NewPIN2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_NewPIN2.TextChanged
        If Check_CompleteFields() = True Then
            OK.Enabled = True
        Else
            OK.Enabled = False
        End If
    End Sub
#End Region

#Region "4 - Form & Subroutine"
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' One checkbox shows or masks all three boxes together, restoring "*" when unchecked.
        If sender.checked = True Then
            TextBox_OldPIN.PasswordChar = ""
            TextBox_NewPIN1.PasswordChar = ""
            TextBox_NewPIN2.PasswordChar = ""
        Else
            TextBox_OldPIN.PasswordChar = "*"
            TextBox_NewPIN1.PasswordChar = "*"
            TextBox_NewPIN2.PasswordChar = "*"
        End If
    End Sub

    Private Function Check_CompleteFields() As Boolean
        Check_CompleteFields = False
        ' The new PIN must be entered the same way twice and must differ from the old one. For
        ' example, old "1234" with "5678" twice passes, "5678" then "5679" fails, and "1234" twice
        ' fails because it equals the old PIN.
        If Len(TextBox_OldPIN.Text) = 4 And Len(TextBox_NewPIN1.Text) = 4 And Len(TextBox_NewPIN2.Text) = 4 Then
            If TextBox_NewPIN1.Text = TextBox_NewPIN2.Text And Not TextBox_OldPIN.Text = TextBox_NewPIN1.Text Then
                Check_CompleteFields = True
            Else
            End If
        Else
        End If
    End Function

#End Region

    Public Function ImmissioneTesto_DecUnsigned(ByVal Carattere As Char) As Char
        ' UCase leaves digits and control codes unchanged, so the character code alone decides the
        ' case below. A rejected code becomes 0 and returns as Chr(0).
        Dim Temp As Short = Asc(UCase(Carattere))
        Select Case Temp
            Case 8, 24, 13
                ' BackSpace, Enter
            Case 48 To 57
                ' Numeri 0 / 9
            Case Else
                Temp = 0
        End Select
        ImmissioneTesto_DecUnsigned = Chr(Temp)
    End Function

End Class
