' Handles the events of a form that connects over a serial port to a device, reads its boot
' version and loads XML update files for it. The toolbar button, the CPU picture and its context
' menu set F_Richiesta_Connessione, meaning a connection is wanted, and then call
' Connetti_Disconnetti_Device. TimerPrincipale polls ReadVersion and declares the link lost after
' repeated missing replies. TimerImmaginiConnessione blinks the CPU picture while an attempt is
' pending. Apri_File_XML loads the chosen file, fills the port and bitrate selectors and only then
' starts connecting. The handlers share the flags F_Richiesta_Connessione and F_Device_Connesso,
' plus NomeFileXML, CommPort and Bitrate.
Partial Public Class Form_Boot_18F
    Inherits System.Windows.Forms.Form

    '****************************************************************
    'Clicks
    '****************************************************************
    Private Sub TSB_Go_Click(sender As Object, e As EventArgs) Handles TSB_Go.Click

        ' The button is disabled and polling stopped before ExitBoot, so no second click or timer
        ' tick can call ReadVersion on the port while the exit runs.
        TSB_Go.Enabled = False
        TimerPrincipale.Stop()
        If _serialPort.IsOpen Then
            Call ExitBoot()
        End If
        ' The request flag is cleared before the call, so Connetti_Disconnetti_Device runs with no
        ' connection wanted.
        F_Richiesta_Connessione = False
        Call Connetti_Disconnetti_Device()

    End Sub
    '************************************************************
    Private Sub File_PictureBox_Click(sender As Object, e As EventArgs) Handles File_PictureBox.Click
        ' The tooltip is switched off first so it does not stay over the file dialog or the reset
        ' form.
        ToolTip1.Active = False
        ' An empty NomeFileXML means no file is loaded, so a click opens one. Otherwise the click
        ' closes the file through Disponi_Tutto, as the tooltip text promises.
        If NomeFileXML = "" Then
            Call Apri_File_XML()

        Else
            Call Disponi_Tutto()

        End If
    End Sub
    '************************************************************
    Private Sub File_PictureBox_MouseLeave(sender As Object, e As EventArgs) Handles File_PictureBox.MouseLeave
        Me.Cursor = Cursors.Arrow
        File_PictureBox.BackColor = Color.Transparent
        If ToolTip1.Active Then
            ToolTip1.Active = False
        End If

    End Sub
    '************************************************************
    Private Sub File_PictureBox_MouseMove(sender As Object, e As MouseEventArgs) Handles File_PictureBox.MouseMove
        Dim s_ToolTip As String

        Me.Cursor = Cursors.Hand
        File_PictureBox.BackColor = Color.Brown
        If NomeFileXML = "" Then
            If Not ToolTip1.Active Then ToolTip1.Active = True
            s_ToolTip = ToolTip1.GetToolTip(File_PictureBox)
            ' SetToolTip is called only when the text differs, so constant mouse moves do not keep
            ' resetting the tooltip.
            If s_ToolTip <> "Click to open an XML file update" Then
                ToolTip1.SetToolTip(File_PictureBox, "Click to open an XML file update")
            End If
        Else
            If Not ToolTip1.Active Then ToolTip1.Active = True
            s_ToolTip = ToolTip1.GetToolTip(File_PictureBox)
            If s_ToolTip <> "Click to close the XML file" Then
                ToolTip1.SetToolTip(File_PictureBox, "Click to close the XML file")

            End If
        End If

    End Sub
    '************************************************************
    Private Sub Device_CPU_Picture_Click(sender As Object, e As EventArgs) Handles Device_CPU_Picture.Click
        ' When connected, a click opens the CPU menu. Otherwise it toggles the request: a pending
        ' attempt is cancelled, and with none pending a new one starts.
        If F_Device_Connesso Then
            ContextMenuStrip_CPU.Show()
            ' The menu is shown first and then moved to the cursor position on screen.
            ContextMenuStrip_CPU.Left = Cursor.Position.X
            ContextMenuStrip_CPU.Top = Cursor.Position.Y

        Else
            If F_Richiesta_Connessione Then
                F_Richiesta_Connessione = False
                Call Connetti_Disconnetti_Device()

            Else
                F_Richiesta_Connessione = True
                Call Connetti_Disconnetti_Device()

            End If
        End If
    End Sub
    '************************************************************
    Private Sub Device_CPU_Picture_MouseLeave(sender As Object, e As EventArgs) Handles Device_CPU_Picture.MouseLeave
        Me.Cursor = Cursors.Arrow
        Device_CPU_Picture.BackColor = Color.Transparent
        If ToolTip1.Active Then ToolTip1.Active = False

    End Sub
    '************************************************************
    Private Sub Device_CPU_Picture_MouseMove(sender As Object, e As MouseEventArgs) Handles Device_CPU_Picture.MouseMove

        Dim s_ToolTip As String

        Me.Cursor = Cursors.Hand
        Device_CPU_Picture.BackColor = Color.Brown

        ' No tooltip appears while connected, because a click then opens the menu instead.
        If F_Device_Connesso Then
            If ToolTip1.Active Then ToolTip1.Active = False
            Exit Sub

        End If
        If F_Richiesta_Connessione Then
            If Not ToolTip1.Active Then ToolTip1.Active = True
            s_ToolTip = ToolTip1.GetToolTip(Device_CPU_Picture)
            If s_ToolTip <> "Stop the connection attempt" Then
                ToolTip1.SetToolTip(Device_CPU_Picture, "Stop the connection attempt")

            End If
            Exit Sub

        Else
            If Not ToolTip1.Active Then ToolTip1.Active = True
            s_ToolTip = ToolTip1.GetToolTip(Device_CPU_Picture)
            If s_ToolTip <> "Connect the device" Then
                ToolTip1.SetToolTip(Device_CPU_Picture, "Connect the device")

            End If
        End If
    End Sub

    '****************************************************************
    Private Sub TSMI_CPU_Connect_Click(sender As Object, e As EventArgs)
        F_Richiesta_Connessione = True
        Call Connetti_Disconnetti_Device()
    End Sub

    '****************************************************************
    Private Sub TSMI_CPU_Disconnect_Click(sender As Object, e As EventArgs) Handles TSMI_CPU_Disconnect.Click
        F_Richiesta_Connessione = False
        Call Connetti_Disconnetti_Device()
    End Sub

    '****************************************************************
    Private Sub TSMI_CPU_Backup_Click(sender As Object, e As EventArgs) Handles TSMI_CPU_Backup.Click
        Call Backup_All()
    End Sub

    '****************************************************************
    Private Sub TSMI_CPU_VerifyAll_Click(sender As Object, e As EventArgs) Handles TSMI_CPU_VerifyAll.Click
        Call Verify_All()
    End Sub

    '****************************************************************
    Private Sub TSMI_CPU_Update_Click(sender As Object, e As EventArgs) Handles TSMI_CPU_Update.Click
        Call UpdateAll()
    End Sub

    '****************************************************************
    Private Sub TSMI_CPU_Go_Click(sender As Object, e As EventArgs) Handles TSMI_CPU_Go.Click
        ' This is the same exit sequence as TSB_Go_Click, but the toolbar button is left enabled.
        TimerPrincipale.Stop()
        If _serialPort.IsOpen Then
            Call ExitBoot()
        End If
        F_Richiesta_Connessione = False
        Call Connetti_Disconnetti_Device()
    End Sub
    '****************************************************************
    'Others
    '****************************************************************
    Private Sub SaveFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        ' FileOk fires only when the user confirms, so NomeFileXMLOut keeps its old value if the
        ' dialog is cancelled.
        NomeFileXMLOut = SaveFileDialog1.FileName

    End Sub
    '****************************************************************
    'Combos Drop Down
    '****************************************************************
    Private Sub TSSB_PortaCom_MouseDown(sender As Object, e As MouseEventArgs) Handles TSSB_PortaCom.MouseDown
        ' The port list is rebuilt on each mouse down, so it shows the ports present when the list
        ' opens, with CommPort passed as the current choice.
        Call Prep_Combo_SelCom(CommPort)

    End Sub
    '****************************************************************
    Private Sub TSSB_PortaCom_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles TSSB_PortaCom.DropDownItemClicked
        TSSB_PortaCom.Text = e.ClickedItem.Text
        CommPort = TSSB_PortaCom.Text

    End Sub
    '****************************************************************
    Private Sub TSSB_SpeedCom_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles TSSB_SpeedCom.DropDownItemClicked
        TSSB_SpeedCom.Text = e.ClickedItem.Text
        Bitrate = TSSB_SpeedCom.Text

    End Sub
    '****************************************************************
    'Timers
    '****************************************************************
    Private Sub TimerPrincipale_Tick(sender As Object, e As EventArgs) Handles TimerPrincipale.Tick

        ' The timer is stopped on entry, so a slow ReadVersion cannot overlap the next tick. Each
        ' branch below decides whether polling starts again.
        TimerPrincipale.Stop()
        Dim uPic_Read_Device As BootVersion

        uPic_Read_Device = ReadVersion()
        ' An empty major version means the device did not reply. With no connection requested and
        ' no reply, the timer simply stays stopped.
        If uPic_Read_Device.BootVersion_Major = "" Then                     'Senza Risposta

            If F_Richiesta_Connessione Then
                Tentativi_Lost_Conn = Tentativi_Lost_Conn + 1

                ' Example: the first missing reply sets the counter to 1 and the timer restarts; a
                ' second one in a row reaches 2, and the link is declared lost and torn down. Any
                ' good reply resets the counter to 0.
                If Tentativi_Lost_Conn >= 2 Then
                    F_Device_Connesso = False
                    Device_CPU_Picture.Image = My.Resources.cpu_stop
                    LB_DeviceStatus.Text = "Communication CPU stopped."
                    MsgBox("LOST Connection !", MsgBoxStyle.Exclamation)
                    F_Richiesta_Connessione = False
                    Tentativi_Lost_Conn = 0
                    Call Connetti_Disconnetti_Device()

                Else
                    ' The retry keeps the current interval, since only a good reply sets it to 250
                    ' ms.
                    TimerPrincipale.Start()                                 ' Aspetta un pò prima di verificare lo stato di connessione
                End If
            End If
        Else
            Tentativi_Lost_Conn = 0
            TimerPrincipale.Interval = 250
            TimerPrincipale.Start()                                         ' Device connesso e in RUN

        End If

    End Sub
    '****************************************************************
    Private Sub TimerLedOff_Rx_Tick(sender As Object, e As EventArgs) Handles TimerLedOff_Rx.Tick

        ' This is a one-shot timer that turns the RX LED back to its off colour. The interval is
        ' reset to 50 ms for the next flash.
        TimerLedOff_Rx.Stop()
        TSSB_Led_RX.BackColor = Color.DarkGreen
        TimerLedOff_Rx.Interval = 50

    End Sub
    '****************************************************************
    Private Sub TimerImmaginiConnessione_Tick(sender As Object, e As EventArgs) Handles TimerImmaginiConnessione.Tick

        ' The picture alternates between two images on each tick while the port is open, a
        ' connection is requested and none is made yet. When any of these ends, the timer stops
        ' and its interval is reset to 500 ms.
        If (_serialPort.IsOpen And F_Richiesta_Connessione And Not F_Device_Connesso) Then
            If Not F_ImmagineConn_1 Then
                Device_CPU_Picture.Image = My.Resources.cpu_connection
                F_ImmagineConn_1 = True
            Else
                Device_CPU_Picture.Image = My.Resources.cpu
                F_ImmagineConn_1 = False

            End If
        Else
            TimerImmaginiConnessione.Stop()
            TimerImmaginiConnessione.Interval = 500

        End If

    End Sub
    '****************************************************************
    'Functions
    '****************************************************************
    Private Function Apri_File_XML() As Short

        ' The result stays -1 on every failure or cancel path. It becomes 1 only after the file
        ' loads and a port is available.
        Apri_File_XML = -1
        TSB_Open.Enabled = False
        File_PictureBox.Image = My.Resources.document_find
        Dim FilePath As String = ""
        ' The dialog starts in the FW_Updates folder under the application directory when that
        ' folder exists.
        If My.Computer.FileSystem.DirectoryExists(My.Application.Info.DirectoryPath & "\FW_Updates") Then
            OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\FW_Updates"
        End If
        OpenFileDialog1.Filter = "File XML (*" & EstensioneFileXML & ")|*" & EstensioneFileXML & "|Tutti i file (*.*)|*.*"

        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        FilePath = OpenFileDialog1.FileName
        If Not FilePath = "" Then
            ' Mid from position Len-3 takes the last four characters; for example "C:\a\fw.xml"
            ' (length 11) gives Mid from 8, which is ".xml". The test can therefore match only
            ' when EstensioneFileXML is four characters long.
            If UCase(Mid(FilePath, Len(FilePath) - 3)) = UCase(EstensioneFileXML) Then
                ' A negative result from Load_AppData means the load failed, and Disponi_Tutto
                ' resets the form.
                If Load_AppData(FilePath) < 0 Then
                    Call Disponi_Tutto()

                Else

                    If Prep_Combo_SelCom(CommPort) < 0 Then
                        MsgBox("All Serial Ports in this System are unavailable or are nonexistent." + vbCrLf + "Correct the problem and try again.", MsgBoxStyle.Critical)
                        Call Disponi_Tutto()

                    Else
                        Call Prep_Combo_SelBitrate(Bitrate)
                        ' NomeFileXML is set only after the port and bitrate are prepared. Every
                        ' failure path leaves it empty, so the file picture keeps offering to open
                        ' a file.
                        NomeFileXML = FilePath
                        Apri_File_XML = 1
                        Call Connetti_Disconnetti_Device()
                    End If
                End If
            Else
                ' For a wrong extension or a cancelled dialog, the plain icon and the Open button
                ' are restored so the user can try again.
                File_PictureBox.Image = My.Resources.document_plain
                TSB_Open.Enabled = True
            End If
        Else
            File_PictureBox.Image = My.Resources.document_plain
            TSB_Open.Enabled = True
        End If

    End Function

End Class
