' Builds an MDI parent window in code, lets the user pick a device-model folder in a folder tree,
' and then opens one Modbus dialog window per register table. It polls those windows in a loop
' until all of them are closed. ShowForms drives the polling: for each child it calls
' ReadWriteMDB, which sends that window's pending write and read commands through Exec_Modbus on
' the single shared Modbus1 master. ReadWriteMDB first stores the child in ActiveChildForm, so the
' Modbus1 event handlers light the LEDs and status line of the window being served. Every wait on
' the master is a busy loop that calls DoEvents, so the UI stays live while the form thread is
' blocked.
Imports System.IO.Ports

Public Class MDI_SetupMDB

    '-----------------------------------------------------------------------------------
    ' FORM GENERALE -> Parent
    '-----------------------------------------------------------------------------------
    ' QUESTO FORM VIENE USATO PER INVIARE AI FORM THREAD_FORM I COMANDI MODBUS 
    ' VERIFICA AVVENUTA RICEZIONE PACCHETTO
    '-----------------------------------------------------------------------------------

    Const Altezza_Controlli As Integer = 50

    Private WithEvents StatusStrip1 As New StatusStrip
    Private WithEvents StatusFolderName As New ToolStripStatusLabel
    Private WithEvents Button_Open_Directory As New Button
    ''' <summary>
    ''' Folder tree whose SelectedNode.Tag is used as the folder path when the user confirms a
    ''' choice.
    ''' </summary>
    Private WithEvents FolderDlg As New MyFolderDialog

    Private F_Close_AppForm As Boolean = False

    ''' <summary>
    ''' One master serves every child window; Exec_Modbus reconfigures its port before each command.
    ''' </summary>
    Public WithEvents Modbus1 As New MasterModbus

    ''' <summary>
    ''' Starts as a dialog that is never shown, so the event handlers have a target before the first
    ''' poll; ReadWriteMDB replaces it with the child being served.
    ''' </summary>
    Private ActiveChildForm As New Form_Modbus_Dialog
    Private FormSkinner As Skinner.FormSkin
    Private Pannello_Comandi As Panel


#Region " EVENT CTOR FORM GENERALE -> PARENT "
    '-----------------------------------------------------------------------------------
    ' EVENT CTOR FORM GENERALE -> PARENT
    '-----------------------------------------------------------------------------------
#Region " SETUP_EVENT "

    ''' <summary>
    ''' The result of Setup_Form is not used further, because any failure is already reported by its
    ''' own message box.
    ''' </summary>
    Private Sub MDI_SetupMDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not (Setup_Form()) Then Exit Sub

    End Sub
#End Region

#End Region

#Region "      SETUP PRINCIPALI       "
    '-----------------------------------------------------------------------------------
    ' SETUP PRINCIPALI
    '-----------------------------------------------------------------------------------
    '------------------------------------
    ' SETUP FORM 
    '------------------------------------
#Region "SETUP FORM "
    ''' <summary>
    ''' Builds the whole layout in code: skin, status strip, command panel and folder tree. Returns
    ''' True only if every step completes; any exception is shown in a message box and the function
    ''' returns False.
    ''' </summary>
    Private Function Setup_Form() As Boolean
        Dim Left_Margin As Integer
        Dim Top_Margin As Integer
        Dim Button_Width As Double

        Setup_Form = False
        Try

            'Form e controlli - Setup
            Me.Controls.Clear()
            ' Clear took the MdiClient too: a new one is made for the child windows.
            Me.IsMdiContainer = False
            Me.IsMdiContainer = True
            Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Font
            Me.Text = My.Application.Info.Title & " - " & My.Application.Info.Version.ToString
            FormSkinner = New Skinner.FormSkin
            Me.Controls.Add(FormSkinner)
            FormSkinner.Moveable = False
            FormSkinner.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

            ' The window covers the primary screen's working area, so later sizes are taken from
            ' the screen.
            Me.Top = 0
            Me.Left = 0
            Me.Height = Screen.PrimaryScreen.WorkingArea.Height
            Me.Width = Screen.PrimaryScreen.WorkingArea.Width

            '  Caption bar
            With StatusFolderName
                .Name = "FolderName"
                .ToolTipText = "Folder Name"
                .Text = ""
                .BorderSides = ToolStripStatusLabelBorderSides.Right
                .ForeColor = Color.White
            End With

            '  StatusStrip
            StatusStrip1.Items.Add(StatusFolderName)
            With StatusStrip1
                .BackgroundImage = My.Resources.Sfuma_Blu_01R
            End With
            Me.Controls.Add(StatusStrip1)

            '  Calcola margini finestra
            Left_Margin = Me.Width - Me.ClientSize.Width
            Top_Margin = Me.Height - Me.ClientSize.Height

            'Pannello Comandi
            Pannello_Comandi = New Panel
            With Pannello_Comandi
                .Height = Altezza_Controlli
                .BorderStyle = BorderStyle.FixedSingle
                .SendToBack()
                .Dock = DockStyle.Top
            End With
            'FolderDialog

            With FolderDlg
                ' The tree fills the client height left above the command panel; for example,
                ' client height 1000, Top 0 and panel 50 give 950.
                .Height = Me.ClientSize.Height - .Top - Pannello_Comandi.Height
                .Dock = DockStyle.Top
            End With

            ' Aggiungi controlli a form
            Me.Controls.Add(FolderDlg)
            Me.Controls.Add(Pannello_Comandi)

            ' Left_Margin is the frame width, i.e. outer width minus client width. For example,
            ' client 1584 and margin 16 give 784, and the button is one eighth of that, 98 pixels
            ' wide, centred in the panel.
            Button_Width = (Me.ClientSize.Width - Left_Margin) / 2

            With Button_Open_Directory
                .Width = Button_Width / 8
                .Height = Altezza_Controlli
                .Left = Pannello_Comandi.Width / 2 - .Width / 2
                .Top = 0
                .Text = "Select Device Model"
                .BackgroundImageLayout = ImageLayout.Zoom
            End With

            Pannello_Comandi.Controls.Add(Button_Open_Directory)

            Setup_Form = True
            Exit Function
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function

#Region " EVENT BOTTONE SELEZIONA FILE "
    '-----------------------------------------------------------------------------------
    ' EVENT BOTTONE SELEZIONA FILE
    '-----------------------------------------------------------------------------------

    Private Sub Button_Open_Directory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Open_Directory.Click
        Dim Subfolder As String
        Dim DefaultFolder As String
        ' The button caption holds the state. The first click ("Select Device Model") shows the
        ' tree and changes the caption to "OK". The next click confirms the selected folder.
        If sender.text = "Select Device Model" Then
            Try
                Subfolder = "\MDBConfig_Resources"
                DefaultFolder = My.Application.Info.DirectoryPath & Subfolder
                ' Makes sure the default resource folder exists before the tree is pointed at it.
                My.Computer.FileSystem.CreateDirectory(DefaultFolder)
                FolderDlg.Visible = True

                ' Opens the tree at ValidFolder when one is set, otherwise at the default folder.
                If String.IsNullOrEmpty(ValidFolder) Then
                    FolderDlg.SelDirFullPath(DefaultFolder)
                Else
                    FolderDlg.SelDirFullPath(ValidFolder)
                End If

                FolderDlg.Select()
                sender.text = "OK"
            Catch ex As Exception
                MsgBox(ex)
            End Try
        Else

            ' Only a folder accepted by Prepara_Registri opens the windows. ShowForms returns only
            ' after every child is closed, and then the caption and status are reset for a new
            ' choice. A rejected folder leaves the tree open for another pick.
            If Prepara_Registri(FolderDlg.SelectedNode.Tag) Then
                FolderDlg.Visible = False
                ValidFolder = FolderDlg.SelectedNode.Tag
                StatusFolderName.Text = ValidFolder

                ShowForms()

                sender.text = "Select Device Model"
                ValidFolder = ""
                StatusFolderName.Text = ValidFolder

            Else
                ValidFolder = ""
                FolderDlg.Select()
            End If

        End If

    End Sub
#End Region

    ''' <summary>
    ''' Closes any existing children and creates one window per register table. It then loops until
    ''' no child is left, serving each one in turn. The command panel stays hidden for the whole
    ''' session, so no new folder can be chosen while polling runs.
    ''' </summary>
    Private Sub ShowForms()
        Dim Left_Margin As Integer
        Dim NumForm As Integer
        Dim MyDialogBox As Form_Modbus_Dialog
        Dim ControllerCount As Integer
        Dim Ctrl As Form
        Dim MinHeight As Integer
        Dim NewForm As Form

        Pannello_Comandi.Visible = False

        For Each NewForm In Me.MdiChildren
            NewForm.Close()
        Next

        Left_Margin = 0

        For NumForm = 1 To NumTabelleReg
            MyDialogBox = New Form_Modbus_Dialog
            PrepForm(MyDialogBox, NumForm - 1)
            MyDialogBox.Left = Left_Margin
            ' Left_Margin is reused as a running x position: each window's Left is set to the
            ' previous window's Right, e.g. widths of 300 give 0, 300, 600.
            Left_Margin = MyDialogBox.Right
        Next

        ' 10000 is a starting upper bound. Every child is then cut down to the height of the
        ' shortest one.
        MinHeight = 10000

        For Each Ctrl In Me.MdiChildren
            If Ctrl.Height < MinHeight Then
                MinHeight = Ctrl.Height
            End If
        Next

        For Each Ctrl In Me.MdiChildren
            If Ctrl.Height > MinHeight Then
                Ctrl.Height = MinHeight
            End If
        Next
        ControllerCount = Me.MdiChildren.Length
        ' The child count is used as a condition, so the loop ends when the last window closes.
        Do While Me.MdiChildren.Length
            My.Application.DoEvents()
            For Each Ctrl In Me.MdiChildren
                ' A negative result from any window closes all of them, which ends the loop on the
                ' next check.
                If ReadWriteMDB(CType(Ctrl, Form_Modbus_Dialog)) < 0 Then
                    For Each NewForm In Me.MdiChildren
                        NewForm.Close()
                    Next
                End If
            Next
            ' When the count changes, the remaining windows are laid out again from x = 0.
            If Not (Me.MdiChildren.Length = ControllerCount) Then
                Left_Margin = 0
                For Each NewForm In Me.MdiChildren
                    NewForm.Left = Left_Margin
                    Left_Margin = NewForm.Right
                Next
                ControllerCount = Me.MdiChildren.Length
            End If
            ' Altezza_Controlli (50) is also used as the pause in milliseconds between polling
            ' passes.
            Threading.Thread.Sleep(Altezza_Controlli)
        Loop
        ' Mono: the DoEvents above takes the quit message that closing the main form posts (Windows
        ' posts it again), and one posted to the closed form is dropped: it is posted anew.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Me.IsDisposed Then My.Application.ApplicationContext.MainForm = Nothing : Application.ExitThread()

        Pannello_Comandi.Visible = True

    End Sub

    ''' <summary>
    ''' Copies the row's port settings into the child window, using a fallback when a value is out
    ''' of range. Example: a speed of 4800 uses My.Settings.Bitrate, while 19200 becomes "19200". A
    ''' delay of 10 becomes "50", while 100 is kept.
    ''' </summary>
    Private Sub PrepForm(ByRef ChildForm As Form_Modbus_Dialog, ByVal Index As Integer)

        With ChildForm

            .MdiParent = Me
            ' Any port name that contains "COM" in any case is used as given (trimmed and
            ' upper-cased); otherwise the saved setting is used.
            If UCase(TabellaRegistri(Index).PrefPortName).Contains("COM") = False Then
                .PortaCom = My.Settings.PortaCOM
            Else
                .PortaCom = UCase(TabellaRegistri(Index).PrefPortName.Trim)
            End If
            If CInt(TabellaRegistri(Index).PrefPortSpeed) < 9600 Or CInt(TabellaRegistri(Index).PrefPortSpeed) > 230400 Then
                .SpeedPortaCom = My.Settings.Bitrate
            Else
                .SpeedPortaCom = CStr(CInt(TabellaRegistri(Index).PrefPortSpeed)).Trim
            End If

            If CInt(TabellaRegistri(Index).PrefDelay) < 25 Or CInt(TabellaRegistri(Index).PrefDelay) > 300 Then
                .RitardoInterframe = "50"
            Else
                .RitardoInterframe = CStr(CInt(TabellaRegistri(Index).PrefDelay)).Trim
            End If

            .CommTimeout = "3000"
            ' Tag stores the table row index, which links the window to its TabellaRegistri entry.
            .Tag = Index
            .FormBorderStyle = FormBorderStyle.Fixed3D
            .Dock = DockStyle.Left
            .Name = TabellaRegistri(Index).Titolo
            .Text = .Name
            .MaximizeBox = False
            .Show()
        End With


    End Sub
#End Region
#End Region

    ''' <summary>
    ''' The RX/TX handlers below drive the LEDs of ActiveChildForm, i.e. the window whose commands
    ''' are being sent.
    ''' </summary>
    Private Sub Modbus1_MDB_StartRX() Handles Modbus1.MDB_StartRX
        Comando_Led(ActiveChildForm.Led_RX, LedColor_RX_On)
    End Sub

    Private Sub Modbus1_MDB_StopRX() Handles Modbus1.MDB_StopRX
        Comando_Led(ActiveChildForm.Led_RX, LedColor_RX_Off)
    End Sub

    Private Sub Modbus1_MDB_StartTX() Handles Modbus1.MDB_StartTX
        Comando_Led(ActiveChildForm.Led_TX, LedColor_TX_On)

    End Sub
    Private Sub Modbus1_MDB_StopTX() Handles Modbus1.MDB_StopTX
        Comando_Led(ActiveChildForm.Led_TX, LedColor_TX_Off)


    End Sub
    ''' <summary>
    ''' Raised by Modbus1, and also called directly from ReadWriteMDB when a read throws. Each call
    ''' adds one to the window's error count shown on ErrButton.
    ''' </summary>
    Private Sub MDB_Error(Descrizione As String) Handles Modbus1.MDBError
        ActiveChildForm.Led_ERR.BackColor = LedColor_ERR_On

        ActiveChildForm.ErrorCount += 1

        ActiveChildForm.ErrButton.Text = ActiveChildForm.ErrorCount.ToString

        ActiveChildForm.Status_Message.Text = Descrizione
        ActiveChildForm.Status_Message.BackColor = Color.Salmon

    End Sub
    ''' <summary>
    ''' A finished exchange clears the error LED and the status message set by MDB_Error.
    ''' </summary>
    Private Sub Modbus1_MDB_End() Handles Modbus1.MDBEnd
        ActiveChildForm.Led_ERR.BackColor = LedColor_ERR_Off
        ActiveChildForm.Status_Message.Text = ""
        ActiveChildForm.Status_Message.BackColor = Color.White

    End Sub
#Region "COMANDO LED"
    '-----------------------------------------------------------------------------------
    ' COMANDO LED
    '-----------------------------------------------------------------------------------
    '------------------------------------
    '------------------------------------
#Region "COMANDO LED"
    Private Delegate Sub SetColorCallback(ByVal control As ToolStripStatusLabel, ByVal color As System.Drawing.Color)

    ''' <summary>
    ''' Master events may arrive off the form thread. In that case the method calls itself again
    ''' through Invoke with the same arguments. On the form thread it sets the colour and pumps
    ''' messages, so the LED repaints during the busy waits.
    ''' </summary>
    Private Sub Comando_Led(ByVal control As ToolStripStatusLabel, ByVal Color As System.Drawing.Color)

        If ActiveChildForm.BarraDiStato.InvokeRequired Then
            Dim d As New SetColorCallback(AddressOf Comando_Led)
            Me.Invoke(d, New Object() {control, Color})

        Else
            control.BackColor = Color
            My.Application.DoEvents()
        End If
    End Sub
#End Region
#End Region


#Region "Esecuzione Comando Modbus "

    ''' <summary>
    ''' Returns 0 when nothing was done or the window is disposed, 1 after a read-grid update of
    ''' zero or more, and -1 when SetupValoriGrigliaRead is negative, which makes ShowForms close
    ''' every window.
    ''' </summary>
    Private Function ReadWriteMDB(ByRef ChildForm As Form_Modbus_Dialog) As Integer
        Dim Cntr1 As Integer
        Dim Comandi As System.Array

        ReadWriteMDB = 0
        ' Set first, so every event raised during this window's exchanges updates this window.
        ActiveChildForm = ChildForm

        ' The window is skipped while it reports False or while the master is busy. A False report
        ' also clears the four global flags.
        If Not (ChildForm.ReadWrite_ChildForm()) Or Modbus1.MDBBusyFlag Then  ' Mentre sta lavorando - attende
            ' esce subito se Buffer TX e Buffer RX true
            If Not (ChildForm.ReadWrite_ChildForm()) Then
                F_PROD_OK = False
                F_MOD_OK = False
                F_VER_OK = False
                F_ABILITA_WR = False
            End If
            ReadWriteMDB = 0

        Else 'Richiesta di scrittura registri

            If Not (ChildForm.IsDisposed) Then

                Comandi = ChildForm.WriteRegCommand

                If Not (Comandi Is Nothing) Then
                    ' Writes go before reads. Only commands whose request flag is set are sent,
                    ' and each flag is cleared afterwards, so each request is sent once.
                    For Cntr1 = 0 To Comandi.Length - 1
                        If ChildForm.WriteRequest(Cntr1) = True Then
                            ChildForm.RispostaWrite(Cntr1) = Exec_Modbus(Comandi(Cntr1))
                            ChildForm.WriteRequest(Cntr1) = False
                        End If
                    Next
                End If

                ' The write grid is refreshed even when no write was pending.
                ChildForm.SetupValoriGrigliaWrite(ChildForm.DGrid_Registers)
            Else
                ReadWriteMDB = 0
            End If
            ' LETTURA REGISTRI_modbus
            If Not (ChildForm.IsDisposed) Then
                Comandi = ChildForm.ReadRegsCommand
                If Not (Comandi Is Nothing) Then
                    Try


                        For Cntr1 = 0 To Comandi.Length - 1
                            If ChildForm.ReadRequest(Cntr1) = True Then
                                ' A failing read is reported and its request is still cleared, so
                                ' the same command is not retried until it is requested again.
                                Try
                                    ChildForm.RispostaRead(Cntr1) = Exec_Modbus(Comandi(Cntr1))
                                Catch ex As Exception
                                    If Not (ChildForm.IsDisposed) Then MDB_Error(ex.Message)
                                End Try
                                ChildForm.ReadRequest(Cntr1) = False
                            End If
                        Next
                    Catch ex As Exception
                        If Not (ChildForm.IsDisposed) Then MDB_Error(ex.Message)
                    End Try
                End If
            Else
                ReadWriteMDB = 0
            End If
            If Not (ChildForm.IsDisposed) Then
                ' The grid result is reduced to 1 or -1 for ShowForms.
                ReadWriteMDB = ChildForm.SetupValoriGrigliaRead(ChildForm.DGrid_Registers)
                If ReadWriteMDB >= 0 Then
                    ReadWriteMDB = 1
                Else
                    ReadWriteMDB = -1
                End If

                ChildForm.TestDecoloraGriglia(ChildForm.DGrid_Registers)
            Else
                ReadWriteMDB = 0
            End If
        End If


    End Function

#End Region
#Region "EXECUTE_MODBUS"
    '-----------------------------------------------------------------------------------
    ' EXECUTE_MODBUS
    '-----------------------------------------------------------------------------------
    ' COMANDO 'GENERALE' INVIO MODBUS
    '------------------------------------
    '------------------------------------
#Region "EXECUTE_MODBUS"

    ''' <summary>
    ''' Sends one request on the shared master and packs the reply into a BufferMDB_Rx: either an
    ''' error type, or the register/value pairs that were read.
    ''' </summary>
    Private Function Exec_Modbus(ByVal MatriceComando As Comando_Modbus) As BufferMDB_Rx
        Dim MessageToSend As Byte()

        Dim MyCommandArray As System.Array
        Dim BufferMDB As BufferMDB_Rx

        Exec_Modbus = Nothing
        BufferMDB = New BufferMDB_Rx

        ' Another exchange may still be running, because DoEvents lets other handlers start one;
        ' the port is reconfigured only after it ends.
        While Modbus1.MDBBusyFlag
            'WAIT
            My.Application.DoEvents()
        End While

        ' Settings come from the command on every call, because windows may use different ports
        ' and speeds. The frame format is always 8 data bits, no parity, 1 stop bit, RTU mode.
        Modbus1.PortName = MatriceComando.PortSettings.CommPort
        Modbus1.BaudRate = MatriceComando.PortSettings.Bitrate
        Modbus1.MDBRxTimeout = MatriceComando.PortSettings.TimeOut
        Modbus1.MDBRxInterframeTime = MatriceComando.PortSettings.InterframeDelay
        Modbus1.DataBits = 8 'oldOnly supports 8
        Modbus1.StopBits = StopBits.One  '     OldOnly supports 1 stop bit
        Modbus1.Parity = Parity.None 'oldOnly supports no parity
        Modbus1.MDBASCIIMode = False ' ASCII message false

        ' The request is six bytes: node, function code, address high/low and data high/low, in
        ' that order.
        MessageToSend = New Byte() {MatriceComando.Nodo, MatriceComando.Funzione, MatriceComando.IndirizzoH, MatriceComando.IndirizzoL, MatriceComando.DataH, MatriceComando.DataL}
        ' prepare message string, to be sent as binary characters
        Modbus1.MDBCommand = MessageToSend
        ' kick the message out to the comm port
        Modbus1.MDBSend()
        While Modbus1.MDBBusyFlag
            'WAIT
            My.Application.DoEvents()
        End While

        MyCommandArray = Modbus1.MDBRawReceived
        BufferMDB.Nodo = MatriceComando.Nodo
        BufferMDB.Funzione = MatriceComando.Funzione

        ' On error no register data is copied, and TipoErrore carries the master's error type.
        If Modbus1.MDBErrorFlag Then
            BufferMDB.F_RispOK = False
            BufferMDB.TipoErrore = Modbus1.MDBErrorType
        Else
            BufferMDB.F_RispOK = True
            BufferMDB.TipoErrore = ""

            Dim MyOutputReadArray As System.Array = Modbus1.MDBReadArray
            If Not (MyOutputReadArray Is Nothing) Then
                Dim reading As Integer = 0
                For reading = 0 To MyOutputReadArray.Length - 1

                    My.Application.DoEvents()
                    ' The array grows by one element for each register read, so it ends with
                    ' exactly one entry per returned value.
                    ReDim Preserve BufferMDB.BufferMDBRx(reading)
                    BufferMDB.BufferMDBRx(reading).Registro = CInt(MyOutputReadArray(reading).Register)
                    BufferMDB.BufferMDBRx(reading).Valore = CInt(MyOutputReadArray(reading).Value)
                Next
            End If
        End If

        ' The port is closed after every exchange, so the next command can open a different port.
        If Modbus1.IsOpen Then Modbus1.Close()


        Exec_Modbus = BufferMDB
        Exit Function
    End Function
#End Region

#End Region

End Class
