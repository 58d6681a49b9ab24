' Connects to or disconnects from a serial-attached device depending on F_Richiesta_Connessione,
' and lays out the data grids and status pictures in the form's split panels. On connect,
' Connetti_Disconnetti_Device opens the port with OpenCom and loops, pumping UI events, until
' Connetti_Device succeeds. It then reads device data with Load_DevData and offers either a backup
' or an update path. On disconnect, or on any failure during connect, it clears the flag and calls
' itself, so the close branch resets port, buffers, flags and controls. That branch ends by
' calling Posiziona_Immagini, whose layout depends on the I2CEE flags just cleared.
Partial Public Class Form_Boot_18F
    Inherits System.Windows.Forms.Form

    Private Sub Connetti_Disconnetti_Device()

        ' Set once the close branch starts, so the Catch block does not call this method again for
        ' an error raised while disconnecting.
        Dim InChiusura As Boolean = False

        Try

            Device_CPU_Picture.Visible = True
            TSSB_PortaCom.Visible = True
            TSSB_SpeedCom.Visible = True

            TSSB_Led_TX.Visible = True
            TSSB_Led_RX.Visible = True
            TSSB_Led_ERR.Visible = True

            TSB_Connect.Visible = True

            TSB_Connect.Enabled = True

            'Aspetto che sia aperta la porta
            If F_Richiesta_Connessione = True Then

                'apro la porta
                Do While F_Richiesta_Connessione = True And F_Device_Connesso = False Or F_Richiesta_Connessione = False And _serialPort.IsOpen = True

                    ' And binds tighter than Or, so the loop runs while connection is requested
                    ' but not made, or while it is no longer requested but the port is still open.
                    ' DoEvents lets UI events, such as a click that clears the request flag, run
                    ' between tries.
                    My.Application.DoEvents()

                    TSSB_PortaCom.Enabled = False
                    TSB_Open.Enabled = False
                    File_PictureBox.Enabled = False

                    If _serialPort.IsOpen = False Then
                        ' A result above zero counts as opened; otherwise nothing changes and the
                        ' next pass of the loop tries again.
                        If OpenCom(CommPort, Bitrate, ReadTimeOut) > 0 Then
                            TSB_Open.Text = "Close XML File"
                            TSB_Open.Image = My.Resources.FileClose

                            TSB_Connect.Text = "Disconnect Device"
                            TSB_Connect.Image = My.Resources.cpu_stop
                            TSMI_CPU_Disconnect.Enabled = True
                        End If
                    End If

                    If _serialPort.IsOpen = True Then
                        If F_Device_Connesso = False Then

                            LB_DeviceStatus.Text = "Try to connect..."

                            TSB_Connect.BackColor = Color.Yellow
                            TSSB_Bar.Visible = True

                            DGrid_Device.Visible = False

                            ' The connection animation timer runs and the main timer stays stopped
                            ' during the handshake; the main timer restarts only after
                            ' Connetti_Device reports success.
                            TimerImmaginiConnessione.Start()
                            TimerPrincipale.Stop()

                            ' A result of zero or less leaves F_Device_Connesso false, so the loop
                            ' retries the handshake on the next pass.
                            If Connetti_Device() > 0 Then
                                LB_DeviceStatus.Text = "Device connected."

                                F_Device_Connesso = True

                                TimerPrincipale.Start()

                                TSB_Connect.BackColor = Color.Green

                                TSB_Go.Enabled = True
                                TSMI_CPU_Go.Enabled = True

                                TSSB_Bar.Visible = False

                                Device_CPU_Picture.Image = My.Resources.CPU_interrogativa_Verde

                                ' Negative means failure and forces a disconnect; 2 means the
                                ' device must be connected and loaded once more; any other value
                                ' goes straight on. For example, a result of 2 followed by a
                                ' second handshake and load that both succeed ends in "Device
                                ' ready."
                                Dim EsitoLoad As Short = Load_DevData()

                                If EsitoLoad < 0 Then
                                    F_Richiesta_Connessione = False
                                    ' The recursive call runs the close branch because the flag is
                                    ' now false; Exit Sub stops this call from going on with a
                                    ' half-loaded device.
                                    Connetti_Disconnetti_Device()
                                    Exit Sub
                                End If

                                If EsitoLoad = 2 Then
                                    TimerPrincipale.Stop()

                                    If Connetti_Device() > 0 Then
                                        TimerPrincipale.Start()
                                    Else
                                        F_Richiesta_Connessione = False
                                        Connetti_Disconnetti_Device()
                                        Exit Sub
                                    End If

                                    If Load_DevData() < 0 Then
                                        F_Richiesta_Connessione = False
                                        Connetti_Disconnetti_Device()
                                        Exit Sub
                                    End If

                                End If

                                LB_DeviceStatus.Text = "Device ready."

                                ' A valid application on the device opens the backup and verify
                                ' path; otherwise only the update controls are enabled.
                                If F_App_Device_Valida = True Then

                                    'Carico l'immagine del backup
                                    TSB_Backup.Image = My.Resources.Backup_New
                                    TSB_Backup.Enabled = True
                                    TSMI_CPU_Backup.Enabled = True

                                    TSB_VerifyAll.Enabled = True
                                    TSMI_CPU_VerifyAll.Enabled = True

                                    ' The update menu item is enabled here only when the backup is
                                    ' declined; when Backup_All is chosen, this method does not
                                    ' enable it.
                                    If MsgBox("Do you want to back up the device? (highly recommended)", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                        Backup_All()
                                    Else
                                        TSMI_CPU_Update.Enabled = True
                                    End If

                                Else
                                    TSB_UpdateAll.Enabled = True
                                    TSMI_CPU_Update.Enabled = True
                                End If

                                ' The only way out of the connect loop after success; without it
                                ' the loop condition would be re-tested.
                                Exit Sub

                            End If

                        End If
                    End If

                Loop

            Else
                'chiudo la porta
                InChiusura = True
                ' The main timer stops before the port closes.
                TimerPrincipale.Stop()

                TSB_Open.Enabled = True
                TSB_Go.Enabled = False
                TSMI_CPU_Go.Enabled = False
                TSB_UpdateAll.Enabled = False
                TSMI_CPU_Update.Enabled = False
                TSB_VerifyAll.Enabled = False
                TSMI_CPU_VerifyAll.Enabled = False
                TSMI_CPU_Disconnect.Enabled = False

                If _serialPort.IsOpen = True Then
                    _serialPort.Close()
                End If

                ' The reset runs only if the port really reports closed; if it is still open, all
                ' flags and controls keep their connected state.
                If _serialPort.IsOpen = False Then
                    LB_DeviceStatus.Text = "Device disconnected."

                    F_Device_Connesso = False

                    TSSB_PortaCom.Enabled = True

                    Device_CPU_Picture.Image = My.Resources.cpu
                    Device_MEM_Picture.Image = My.Resources.Memory

                    TSSB_Bar.Visible = False

                    TSSB_Led_TX.BackColor = Color.Olive
                    TSSB_Led_RX.BackColor = Color.DarkGreen
                    TSSB_Led_ERR.BackColor = Color.DarkRed
                    PROGBAR_Device.Visible = False

                    ' ReDim to 0 leaves a one-element array, not an empty one.
                    ReDim CPU_DeviceMemory(0)
                    ReDim I2CEE_DeviceMemory(0)
                    F_I2CEE_Error = False
                    F_Presenza_I2CEE_Device = False
                    F_I2CEE_Verified = False
                    F_CPU_Verified = False
                    F_BackupEseguito = False
                    F_BackupInCorso = False

                    TSB_Backup.Image = My.Resources.Backup
                    TSB_Backup.Enabled = False
                    TSMI_CPU_Backup.Enabled = False

                    DGrid_Device.Visible = False
                    DGrid_Device.Rows.Clear()

                    ' Restores the default background of every cell in the file grid.
                    For j As Integer = 0 To DGrid_File.Rows.Count - 1
                        DGrid_File("AppInfo_Text", j).Style.BackColor = SystemColors.Window
                        DGrid_File("AppInfo_Value", j).Style.BackColor = SystemColors.Window
                    Next

                    TSB_Connect.BackColor = Color.Transparent
                    TSB_Connect.Text = "Connect"
                    TSB_Connect.Image = My.Resources.cpu_connection

                    TSB_Connect.Enabled = True
                    TSB_Open.Enabled = True
                    File_PictureBox.Enabled = True

                    ' Layout is redone with the device-side I2CEE flags cleared, so only
                    ' F_Presenza_I2CEE_File can still select the three-picture layout.
                    Posiziona_Immagini()

                End If

            End If

        Catch ex As Exception
            ' Any error shows its message; an error outside the disconnect path forces that path
            ' through a recursive call.
            MsgBox(ex.Message)
            If InChiusura = False Then
                F_Richiesta_Connessione = False
                Connetti_Disconnetti_Device()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Both columns are added only when the column count shows they are missing (0 adds the text
    ''' column, then 1 adds the value column), so calling this again on a set-up grid adds no
    ''' duplicates.
    ''' </summary>
    Private Sub Setup_DataGridView(ByRef DGV As DataGridView, ByVal NumeroPannello As Byte)

        With DGV

            '#####CONTROLLO CHE LA GRIGLIA SIA PRONTA A RICEVERE COLONNE E RIGHE

            .MultiSelect = False

            Dim DefaultFont As Font = New Font("Arial", 8, FontStyle.Bold)


            If .ColumnCount = 0 Then
                .Columns.Add("AppInfo_Text", "AppInfo")
            End If
            ' The empty Finally catches nothing, so a missing column name still raises an error to
            ' the caller.
            Try
                .Columns("AppInfo_Text").DefaultCellStyle.Font = DefaultFont
            Finally

            End Try
            If .ColumnCount = 1 Then
                .Columns.Add("AppInfo_Value", "Value")
            End If
            Try
                .Columns("AppInfo_Value").DefaultCellStyle.Font = DefaultFont
            Finally

            End Try

            .Top = 0

            ' In panel 1 the grid starts 64 pixels in when the file toolstrip is shown; in panel 2
            ' it always starts at 0.
            If NumeroPannello = 1 Then
                If ToolStripFile.Visible = True Then
                    .Left = 64
                Else
                    .Left = 0
                End If
            End If
            If NumeroPannello = 2 Then
                .Left = 0
            End If
            ' Half the split container width less 68, e.g. a width of 800 gives 332. The two
            ' checks below replace this with the full panel width when that panel's toolstrip is
            ' hidden.
            .Width = CInt(SplitContainer1.Width * 0.5 - 68)


            If NumeroPannello = 1 And ToolStripFile.Visible = False Then
                .Width = SplitContainer1.Panel1.ClientSize.Width
            End If
            If NumeroPannello = 2 And ToolStripDevice.Visible = False Then
                .Width = SplitContainer1.Panel2.ClientSize.Width
            End If

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .ScrollBars = ScrollBars.None
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .ReadOnly = True
            .Columns("AppInfo_Text").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("AppInfo_Value").SortMode = DataGridViewColumnSortMode.NotSortable

            .RowTemplate.Height = 16
            .RowHeadersVisible = False

            ' The label column is set to 60% of the grid width, e.g. 332 gives CInt(199.2) = 199.
            .Columns("AppInfo_Text").Width = CInt(DGV.Width * 0.6)

        End With

    End Sub
    ''' <summary>
    ''' Square pictures are sized to one tenth of the form height, e.g. a height of 600 gives 60 by
    ''' 60, and sit on the bottom edge of the panel just above the file status strip.
    ''' </summary>
    Private Sub Posiziona_Immagini()
        File_PictureBox.Height = CInt(Me.Height / 10)
        File_PictureBox.Width = File_PictureBox.Height
        File_PictureBox.Top = SplitContainer1.Panel1.ClientSize.Height - StatusStrip_File.Height - File_PictureBox.Height
        If ToolStripFile.Visible = True Then
            ' Centers in the space right of a 64-pixel toolstrip, e.g. a 400-wide panel and a
            ' 60-wide picture give (464 / 2) - 30 = 202.
            File_PictureBox.Left = CInt((SplitContainer1.Panel1.ClientSize.Width + 64) / 2 - File_PictureBox.Width / 2)
        Else
            File_PictureBox.Left = CInt(SplitContainer1.Panel1.ClientSize.Width / 2 - File_PictureBox.Width / 2)
        End If

        ' If any I2CEE flag is set, three pictures sit in a row with ADD centered, CPU to its left
        ' and MEM to its right; otherwise only the CPU picture is shown, centered.
        If F_Presenza_I2CEE_File = True Or F_Presenza_I2CEE_Device = True Or F_I2CEE_Error = True Then

            Device_ADD_Picture.Height = File_PictureBox.Height
            Device_ADD_Picture.Width = File_PictureBox.Width
            Device_ADD_Picture.Top = File_PictureBox.Top

            If ToolStripDevice.Visible = True Then
                ' The device side takes 64 off the panel width before centering, unlike the file
                ' side, which adds it.
                Device_ADD_Picture.Left = CInt((SplitContainer1.Panel2.ClientSize.Width - 64) / 2 - Device_ADD_Picture.Width / 2)
            Else
                Device_ADD_Picture.Left = CInt(SplitContainer1.Panel2.ClientSize.Width / 2 - Device_ADD_Picture.Width / 2)
            End If

            Device_CPU_Picture.Height = File_PictureBox.Height
            Device_CPU_Picture.Width = File_PictureBox.Width
            Device_CPU_Picture.Top = File_PictureBox.Top
            Device_CPU_Picture.Left = Device_ADD_Picture.Left - Device_CPU_Picture.Width

            Device_MEM_Picture.Height = File_PictureBox.Height
            Device_MEM_Picture.Width = File_PictureBox.Width
            Device_MEM_Picture.Top = File_PictureBox.Top
            Device_MEM_Picture.Left = Device_ADD_Picture.Left + Device_ADD_Picture.Width

            Device_ADD_Picture.Visible = True
            Device_MEM_Picture.Visible = True

            ' No I2CEE device and no error gives greyed pictures at alpha 128, and an error gives
            ' the error memory image. A present device shows the green or question-mark memory
            ' image, depending on F_I2CEE_Verified.
            If F_Presenza_I2CEE_Device = False Then
                If F_I2CEE_Error = True Then
                    Device_ADD_Picture.Image = My.Resources.add3
                    Device_MEM_Picture.Image = My.Resources.Memory_Error
                Else
                    Device_ADD_Picture.Image = Trasparente(ScalaDiGrigi(My.Resources.add3), 128)
                    Device_MEM_Picture.Image = Trasparente(ScalaDiGrigi(My.Resources.Memory), 128)
                End If
            Else
                Device_ADD_Picture.Image = My.Resources.add3
                If F_I2CEE_Verified = True Then
                    Device_MEM_Picture.Image = My.Resources.Memory_Verde
                Else
                    Device_MEM_Picture.Image = My.Resources.Memory_interrogativa_Verde
                End If
            End If
        Else

            Device_ADD_Picture.Visible = False
            Device_MEM_Picture.Visible = False

            Device_CPU_Picture.Height = File_PictureBox.Height
            Device_CPU_Picture.Width = File_PictureBox.Width
            Device_CPU_Picture.Top = File_PictureBox.Top
            If ToolStripDevice.Visible = True Then
                Device_CPU_Picture.Left = CInt((SplitContainer1.Panel2.ClientSize.Width - 64) / 2 - Device_CPU_Picture.Width / 2)
            Else
                Device_CPU_Picture.Left = CInt(SplitContainer1.Panel2.ClientSize.Width / 2 - Device_CPU_Picture.Width / 2)
            End If
        End If
    End Sub


End Class
