''' <summary>
''' Lets the user pick one phone book storage with radio buttons, writing each pick straight into
''' the shared SelectedPhoneBook_Storage value as soon as a button becomes checked. Load saves the
''' current value and checks the button whose Tag matches it. FormClosing puts the saved value back
''' unless the dialog closed with OK. After the dialog closes, the shared value keeps the new pick
''' only on OK.
''' </summary>
Public Class Dialog_SelPhoneBook
    ''' <summary>
    ''' Snapshot taken in Load before any CheckedChanged handler can write, and restored by
    ''' FormClosing on a non-OK close.
    ''' </summary>
    Private OldSelectedPhoneBook_Storage As String

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Must be set before Close, because FormClosing reads DialogResult to decide whether to
        ' keep the live value.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' Pressing Escape also arrives here through CancelButton. FormClosing undoes the live
        ' writes made by the CheckedChanged handlers.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dialog_SelPhoneBook_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any close other than OK, including the window close box, undoes the live writes.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            SelectedPhoneBook_Storage = OldSelectedPhoneBook_Storage
        End If
    End Sub

    Private Sub Dialog_SelPhoneBook_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cc As Object

        ' Saved before the loop because setting .Checked = True raises that button's
        ' CheckedChanged handler, which writes its Tag back into the shared value.
        OldSelectedPhoneBook_Storage = SelectedPhoneBook_Storage

        ' Me.Controls holds only the form's direct children, so this loop skips radio buttons
        ' inside a panel or group box.
        For Each cc In Me.Controls
            If TypeOf cc Is RadioButton Then
                With CType(cc, RadioButton)
                    ' If no Tag matches, every button ends unchecked and the stored value stays
                    ' unchanged. For example, a stored "SM" checks only the button tagged "SM".
                    If .Tag = SelectedPhoneBook_Storage Then
                        .Checked = True
                    Else
                        .Checked = False
                    End If
                End With
            End If
        Next
    End Sub

    Private Sub RadioButton_MC_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_MC.CheckedChanged
        ' CheckedChanged fires for both the button losing the check and the one gaining it. Only
        ' the gaining one writes, so the stored value ends as the new pick.
        If sender.checked Then

            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton_RC_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_RC.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    ''' <summary>
    ''' Each handler repeats this pattern. A new storage option needs a radio button whose Tag holds
    ''' the value and a handler like these.
    ''' </summary>
    Private Sub RadioButton_LD_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_LD.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton_LA_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_LA.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton_ME_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_ME.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton_SM_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_SM.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton_FD_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_FD.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton_ON_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_ON.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton_BN_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_BN.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton_SD_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_SD.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton_VM_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_VM.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub

    Private Sub RadioButton_EN_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton_EN.CheckedChanged
        If sender.checked Then
            SelectedPhoneBook_Storage = sender.tag
        End If
    End Sub
End Class
