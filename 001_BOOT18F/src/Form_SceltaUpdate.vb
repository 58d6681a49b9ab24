''' <summary>
''' Lets the user choose which memory areas a device update will write, and records the choice as a
''' numeric code in UpdateMode. On load every option is enabled, then some are disabled depending on
''' whether F_Presenza_DataMemory and F_Presenza_I2CEE_File report data memory and an I2C EEPROM
''' file. The first option, code 0, is then preselected. Checking any other option clears that first
''' option and sets its own code (1 to 4). OK simply closes the form, so UpdateMode keeps whatever
''' code was set last.
''' </summary>
Public Class Form_SceltaUpdate

    Private Sub Form_SceltaUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        RB_ProgMem_DataMem_I2C.Enabled = True
        RB_ProgMem.Enabled = True
        RB_ProgMem_I2C.Enabled = True
        RB_I2C.Enabled = True

        If F_Presenza_DataMemory = False Then
            RB_ProgMem_I2C.Enabled = False
        End If

        ' Without an I2C EEPROM file, only RB_ProgMem_DataMem_I2C and RB_ProgMem stay selectable,
        ' and RB_ProgMem's caption drops the mention of extended memory.
        If F_Presenza_I2CEE_File = False Then
            RB_ProgMem.Text = "Preserve User Parameters"
            RB_ProgMem_I2C.Enabled = False
            RB_I2C.Enabled = False
            RB_NOI2C.Enabled = False
        Else
            RB_ProgMem.Text = "Preserve User Parameters - Preserve Extended memory"
        End If
        ' UpdateMode is assigned directly because this button handles Click, not CheckedChanged,
        ' so checking it in code assigns no code.
        RB_ProgMem_DataMem_I2C.Checked = True
        UpdateMode = 0

    End Sub

    Private Sub RB_ProgMem_DataMem_I2C_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles RB_ProgMem_DataMem_I2C.Click
        ' Update User Parameters Program Memory and Data Memory SAFE mode (preserve EEPROM-I2C)
        RB_ProgMem.Checked = False
        RB_ProgMem_I2C.Checked = False
        RB_I2C.Checked = False
        RB_NOI2C.Checked = False
        RB_ProgMem_DataMem_I2C.Checked = True
        UpdateMode = 0
    End Sub

    Private Sub RB_ProgMem_CheckedChanged(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles RB_ProgMem.CheckedChanged
        ' Update User Parameters Program Memory and Data Memory UNSAFE mode (preserve EEPROM-I2C)
        RB_ProgMem_DataMem_I2C.Checked = False
        ' This handler runs on both check and uncheck. Only a check writes a code, so the code
        ' comes from whichever option was checked last.
        If RB_ProgMem.Checked = True Then
            UpdateMode = 2
        End If
    End Sub

    Private Sub RB_NOI2C_CheckedChanged(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles RB_NOI2C.CheckedChanged
        ' Update User Parameters Program Memory and Data Memory and EEPROM-I2C UNSAFE mode (preserve EEPROM-I2C)
        RB_ProgMem_DataMem_I2C.Checked = False
        If RB_NOI2C.Checked = True Then
            UpdateMode = 4
        End If
    End Sub

    Private Sub RB_ProgMem_I2C_CheckedChanged(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles RB_ProgMem_I2C.CheckedChanged
        ' Update User Parameters Program Memory and Data Memory and EEPROM-I2C UNSAFE mode
        RB_ProgMem_DataMem_I2C.Checked = False
        If RB_ProgMem_I2C.Checked = True Then
            UpdateMode = 1
        End If
    End Sub

    Private Sub RB_I2C_CheckedChanged(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles RB_I2C.CheckedChanged
        ' Update User EEPROM-I2C only
        RB_ProgMem_DataMem_I2C.Checked = False
        If RB_I2C.Checked = True Then
            UpdateMode = 3
        End If
    End Sub

    Private Sub BTN_Ok_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles BTN_Ok.Click
        ' No cancel path exists: closing always keeps the current UpdateMode, which is 0 if the
        ' user changed nothing.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub BTN_Help_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles BTN_Help.Click
        MsgBox("SAFE MODE: ensures that the update of the device is correct and complete." & vbCrLf & _
               "           However, requires the user to enter again all operating parameters, which are destroyed. " & vbCrLf & _
               "UNSAFE MODE: do not warrant that the operation of the device, because it" & vbCrLf & _
               "             allows to update partial areas of memory." & vbCrLf & _
               "             In many cases this does not allow the device to function.")
    End Sub

End Class
