Imports System.Drawing
Imports System.IO.Ports  ' NECESSARIO PER LA GESTIONE DELLA PORTA SERIALE
Imports System.Threading ' NECESSARIO PER LA GESTIONE DELLA PORTA SERIALE
Imports Modulo_Comune    ' Per il protocollo MODBUS

''' <summary>
''' Main MDI window that owns the toolbar, the status bar and the Modbus polling loop. The
''' instrument display form is hosted as an MDI child.
''' </summary>
Public Class MDI_Form_Terminal

    ' ------------------------------------------------------------------------------
    ' CONTROLLI SU SCHERMATA + VARIABILI PER GESTIONE TASTIERA
    ' ------------------------------------------------------------------------------

    Public CommPort As String ' stringa porta com attuale
    Public Bitrate As String  ' stringa bitrate attuale

    Public BarraComandi As New ToolStrip          '  Barra dei Comandi
    Public BarraDiStato As New StatusStrip        ' Barra di Stato

    ' --------------------------------------------
    ' LED COMUNI BARRA DI STATO
    ' --------------------------------------------
    Public Led_TX As New ToolStripStatusLabel
    Public LedColor_TX_Off As Color = Color.Olive
    Public LedColor_TX_On As Color = Color.Yellow

    Public Led_RX As New ToolStripStatusLabel
    Public LedColor_RX_Off As Color = Color.DarkGreen
    Public LedColor_RX_On As Color = Color.GreenYellow

    Public Led_ERR As New ToolStripStatusLabel
    Public LedColor_ERR_Off As Color = Color.DarkRed
    Public LedColor_ERR_On As Color = Color.Red

    Public Status_Message As New ToolStripStatusLabel
    WithEvents ErrButton As New ToolStripButton
    Private ErrorCount As UInt32 = 0

    WithEvents GO_STOP As New ToolStripButton

    ' --------------------------------------------
    ' BOTTONI COMUNI BARRA DEI COMANDI
    ' --------------------------------------------
    WithEvents Combo_SelCOM As New ToolStripDropDownButton
    WithEvents Combo_SelSpeedCOM As New ToolStripDropDownButton
    ''' <summary>
    ''' F_Richiesta_Connessione is the user's request to poll; F_Device_Connesso tells whether
    ''' polling is active. The loop in Set_Connessione_User runs while the first is set and stops
    ''' when the second is cleared.
    ''' </summary>
    Public F_Richiesta_Connessione As Boolean
    Public F_Device_Connesso As Boolean

    WithEvents Combo_Node_Selector As New ToolStripDropDownButton

    WithEvents Elemento_Prova As ToolStripItem

    ' ------------------------------------------------------------------------------
    ' GESTIONE MODBUS
    ' ------------------------------------------------------------------------------
    Public WithEvents Modbus1 As New MasterModbus
    Private InterFrameDelay As String ' Serve per memorizzare l'inter frame delay quando si passa da Win Form a COMMand line
    Private TimeOut As String         ' Serve per memorizzare il timeout quando si passa da Win Form a COMMand line
    ' --------------------------------------------
    ' QUA DEFINIAMO LE VARIABILI CHE SERVONO PER LA GESTIONE DINAMICA DEI CONTROLLI
    ' --------------------------------------------
    Private PositionX As Integer
    Private PositionY As Integer
    ' --------------------------------------------
    ' ACCESSO MODBUS
    ' --------------------------------------------
    Private F_REQ_MDB_READ() As Boolean       ' Flag Richiesta Accesso MODBUS Read Fuzione 3 / 4 
    ''' <summary>
    ''' These arrays are parallel: one read command, one response and one request flag per register
    ''' table, all at the same index.
    ''' </summary>
    Private F_REQ_MDB_WRITE() As Boolean      ' Flag Richiesta Accesso MODBUS Write Fuzione 6 / 16 
    Private ModbusReadCommand() As Comando_Modbus
    Private ModbusWriteCommand() As Comando_Modbus
    Private ModbusRispostaRead() As BufferMDB_Rx
    Private ModbusRispostaWrite() As BufferMDB_Rx

    ' --------------------------------------------
    ' GESTIONE TABELLE RAM DEL BY11250
    ' --------------------------------------------

    Public Structure Nodo_registro
        ''' <summary>
        ''' Key is the register address; value is the node number text selected at connect time.
        ''' </summary>
        Public Nodo_Registro As SortedList
        Public MinAddress As Integer
        Public MaxAddress As Integer
    End Structure
    ''' <summary>
    ''' One entry per register table, rebuilt on every connect.
    ''' </summary>
    Private GruppiRegistri() As Nodo_registro

    ' ------------------------------------------------------------------------------
    ' QUI INDICHIAMO SE PRESENTE LA GESTIONE DELLA MEMORIA (MANCANO LE TABELLE)
    ' ------------------------------------------------------------------------------
    Public Const K_MemoryControl_Presente = False

    Private Sub MDI_Form_Terminal_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.DoubleBuffered = True
        Me.Text = My.Application.Info.Title & " - " & My.Application.Info.Version.ToString
        '
        ' CREAZIONE BARRA COMANDI
        Me.IsMdiContainer = True ' Indica Mdi_Form come contenitore
        '
        CreaControlliTerminal()
        ' Must follow CreaControlliTerminal: it reads BarraComandi.Height and adds its button to
        ' that bar.
        CreaControlliUser()

        '
        Disponi_Tutto_Terminal()
        ' Needs the child display created by CreaControlliUser, because it resets that display.
        Disponi_Tutto_User()
    End Sub
    
    Private Sub MDI_Form_Terminal_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        '
        ' GESTIONE RIDIMENSIONE DELLA FINESTRA A RUNTIME
        '
        Resize_Controlli_Utente()
    End Sub
    
    Private Sub MDI_Form_Terminal_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        '
        ' STESURA DEL FILE DI CONFIGURAZIONE AL MOMENTO DEL PROGRAM TERMINATION
        '
        Me.Cursor = Cursors.WaitCursor

        ' The current port and speed are stored on exit even if they were never changed from the
        ' menu.
        My.Settings.PortaCOM = CommPort
        My.Settings.Bitrate = Bitrate

        User_Savesettings()

        ' End terminates the whole process immediately. Every setting must be written before this
        ' line, and no later close logic runs.
        My.Settings.Save()

        End


    End Sub
    
    Private Sub GO_STOP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GO_STOP.Click
        '
        GO_STOP.Enabled = False
        '
        '
        If Not F_Richiesta_Connessione Then
            ' The first click requests polling; the next click requests a stop.
            F_Richiesta_Connessione = True
        Else
            F_Richiesta_Connessione = False
        End If

        ' Set_Connessione_User does not return until polling stops, so the button is enabled again
        ' before it runs. The STOP click re-enters this handler on top of the running loop and
        ' clears F_Richiesta_Connessione. Connetti_Disconnetti then clears F_Device_Connesso, and
        ' the outer polling loop ends.
        Connetti_Disconnetti()

        '
        GO_STOP.Enabled = True
        ' Mono: the tool strip keeps the mouse captured while its click runs, so during polling no
        ' click would reach any other control (the caption bar's close among them).
        If Type.GetType("Mono.Runtime") IsNot Nothing Then GO_STOP.Owner.Capture = False
        '
        If F_Device_Connesso Then Set_Connessione_User() Else Set_Disconnessione_User()
        '
    End Sub
    
    Private Sub Combo_SelCOM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Combo_SelCOM.Click
        Aggiorna_Lista_Porte_COM()
    End Sub

    Private Sub Combo_SelCOM_DropDownItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles Combo_SelCOM.DropDownItemClicked
        Combo_SelCOM.Text = e.ClickedItem.Text
        '
        CommPort = Combo_SelCOM.Text
        '
        My.Settings.PortaCOM = CommPort
        ' Saved at once so the choice survives even when the application ends through End
        ' elsewhere.
        My.Settings.Save()
        '
    End Sub
    
    Private Sub Combo_SelSpeedCOM_DropDownItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles Combo_SelSpeedCOM.DropDownItemClicked
        Combo_SelSpeedCOM.Text = e.ClickedItem.Text
        '
        Bitrate = Combo_SelSpeedCOM.Text
        '        
        My.Settings.Bitrate = Bitrate
        My.Settings.Save()

    End Sub

    Private Sub errbutton_click(ByVal sender As Object, ByVal e As EventArgs) Handles ErrButton.Click
        'si azzera il contatore
        ErrorCount = 0
        ' The counter goes back to zero only here.
        sender.text = ErrorCount
    End Sub

    Public Sub Connetti_Disconnetti()
        '
        ' GESTIONE CONNESSIONE DISCONNESSIONE DEVICE MODBUS A SECONDA DI F_Richiesta_Connessione
        '
        Try
            '
            ' GESTIONE GRAFICA
            Led_TX.Visible = True
            Led_RX.Visible = True
            Led_ERR.Visible = True
            '
            '
            If F_Richiesta_Connessione Then
                ' Lets the toolbar repaint before the polling loop takes over the UI thread.
                My.Application.DoEvents()
                '
                Combo_SelCOM.Enabled = False
                '
                GO_STOP.Text = "STOP"
                GO_STOP.Image = My.Resources.sign_stop
                GO_STOP.BackColor = Color.Green
                '
                F_Device_Connesso = True
                '
            Else
                GO_STOP.Text = "GO"
                GO_STOP.Image = My.Resources.signal_flag_checkered
                GO_STOP.BackColor = Color.LightGreen
                Combo_SelCOM.Enabled = True
                '
                F_Device_Connesso = False
                ' Also clears F_Richiesta_Connessione and reloads the port list.
                Disponi_Tutto_Terminal()
                '
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Disponi_Tutto_Terminal()
        End Try

    End Sub
    
    ''' <summary>
    ''' Re-reads the system ports each time the port button is clicked. With no port left, the
    ''' application ends.
    ''' </summary>
    Private Sub Aggiorna_Lista_Porte_COM()
        '
        ' GESTIONE COMBO SELEZIONE PORTA COM DISPONIBILE
        '
        If Update_Combo_SelCom(Combo_SelCOM) < 0 Then End
        '
        Dim Elemento_Lista As Object
        Dim F_Trovato As Boolean = False
        '
        For Each Elemento_Lista In Combo_SelCOM.DropDownItems
            If My.Settings.PortaCOM = Elemento_Lista.text Then
                Combo_SelCOM.Text = My.Settings.PortaCOM
                F_Trovato = True
            End If
        Next
        '
        If Not F_Trovato Then
            ' A saved port that no longer exists is replaced in the settings by the port now
            ' selected (the first one found).
            My.Settings.PortaCOM = Combo_SelCOM.Text
            My.Settings.Save()
        End If
        '
        CommPort = Combo_SelCOM.Text
        '
    End Sub
    
    Private Sub Disponi_Tutto_Terminal()
        '
        ' FUNZIONE DI INIZIALIZZAZIONE GENERALE SCHERMO PER QUELLO CHE RIGUARDA IL TERMINAL 
        ' (TOOL BAR, MENU, BOTTONI, BARRA DI STATO ETC
        '
        Led_TX.BackColor = LedColor_TX_Off
        Led_RX.BackColor = LedColor_RX_Off
        Led_ERR.BackColor = LedColor_ERR_Off
        '
        Status_Message.Text = ""
        Status_Message.BackColor = Color.White

        ' Any pending connection request is dropped together with the visual reset.
        F_Richiesta_Connessione = False
        '
        Aggiorna_Lista_Porte_COM()
        '
    End Sub
    
    Private Sub CreaControlliTerminal()
        '
        ' ------------------------------------------------------------------------------
        ' COSTRUZIONE TOOL STRIP DI NAVIGAZIONE UTENTE
        ' ------------------------------------------------------------------------------
        ' PROPRIETA DI POSIZIONAMENTO
        With BarraComandi
            .AutoSize = False
            .Height = 68
            .BackgroundImage = My.Resources.Sfuma_Blu_01R
            .BackgroundImageLayout = ImageLayout.Tile
        End With
        '
        ' Add ToolStrip to the Form
        Me.Controls.Add(BarraComandi)
        ' ------------------------------------------------------------------------------
        ' COSTRUZIONE BARRA DI STATO UTENTE
        ' ------------------------------------------------------------------------------
        With BarraDiStato
            .BackgroundImage = My.Resources.Sfuma_Blu_01R
        End With
        ' Add Status to the Form
        Me.Controls.Add(BarraDiStato)
        '
        '
        ' ------------------------------------------------------------------------------
        ' COSTRUZIONE BOTTONI TOOLSTRIP NAVIGAZIONE UTENTE
        ' ------------------------------------------------------------------------------
        ' PULSANTE GO_STOP
        With GO_STOP
            .AutoSize = False
            .Width = 120
            .Height = 64
            .Text = "GO"
            .Tag = "GO_STOP"
            .Image = My.Resources.signal_flag_checkered
            .ImageScaling = ToolStripItemImageScaling.None
            .BackColor = Color.LightGreen
            .Font = New Font(Font, FontStyle.Bold)
        End With
        ' Add Buttons to the ToolStrip
        BarraComandi.Items.Add(GO_STOP)
        '
        ' PULSANTE SELEZIONE DELLA PORTA COM
        With Combo_SelCOM
            .Name = "TSSB_PortaCom"
            .AutoSize = False
            .Width = 120
            .Height = 64
            .Image = My.Resources.Cannon_9p_64_01
            .ImageScaling = ToolStripItemImageScaling.None
            .BackColor = Color.Gold
            .Tag = "SelCOM"
            .Font = New Font(Font, FontStyle.Bold)
        End With
        ' Add Buttons to the ToolStrip
        BarraComandi.Items.Add(Combo_SelCOM)
        ' At startup, with no serial port at all, the application closes after the message.
        If Prep_Combo_SelCom(Combo_SelCOM) < 0 Then End
        Dim Elemento_Lista As Object
        For Each Elemento_Lista In Combo_SelCOM.DropDownItems
            ' The saved port is restored only if it still exists; otherwise the first port chosen
            ' by Prep_Combo_SelCom stays.
            If My.Settings.PortaCOM = Elemento_Lista.text Then
                Combo_SelCOM.Text = My.Settings.PortaCOM
                CommPort = Combo_SelCOM.Text
            End If
        Next
        '
        ' SELEZIONE DELLO SPEED COM DI DEFAULT
        '
        Bitrate = My.Settings.Bitrate
        '
        ' GESTIONE LED STATI COMUNICAZIONE
        '
        With Led_TX
            .Text = "T"
            .BackColor = LedColor_TX_Off
            .AutoSize = False
            .BorderStyle = Border3DStyle.Sunken
            .BorderSides = ToolStripStatusLabelBorderSides.All
            .Width = 17
            .Height = 17
        End With
        ' Add Led TX
        BarraDiStato.Items.Add(Led_TX)
        '
        With Led_RX
            .Text = "R"
            .BackColor = LedColor_RX_Off
            .AutoSize = False
            .BorderStyle = Border3DStyle.Sunken
            .BorderSides = ToolStripStatusLabelBorderSides.All
            .Width = 17
            .Height = 17
        End With
        ' Add Led RX
        BarraDiStato.Items.Add(Led_RX)
        '

        With Led_ERR
            .Text = "E"
            .BackColor = LedColor_ERR_Off
            .AutoSize = False
            .BorderStyle = Border3DStyle.Sunken
            .BorderSides = ToolStripStatusLabelBorderSides.All
            .Width = 17
            .Height = 17
        End With
        ' Add Led ERR
        BarraDiStato.Items.Add(Led_ERR)


        With ErrButton
            .Text = ErrorCount
            .Height = 17
            .AutoSize = False
            .Width = 68
        End With
        BarraDiStato.Items.Add(ErrButton)


        '
        With Status_Message
            .Text = ""
            .BackColor = Color.White
            .AutoSize = False
            .BorderStyle = Border3DStyle.Sunken
            .BorderSides = ToolStripStatusLabelBorderSides.All
            .Height = 17
            .Spring = True
        End With
        ' Add field message
        BarraDiStato.Items.Add(Status_Message)
        '-----------------------------------------------------------------------
        '
    End Sub
    

    ' FUNZIONE : <ElencoPorteCOM> --------------------------------------------------------------------------------------------
    ' DESCRIZIONE   : Visualizza l'elenco delle porte COM disponibili                                                               |
    ' INPUT         : N.A	                                                                                                        |
    ' OUTPUT        : Vett_Porte_Disponibili :Ritorno SortedList con numero e nome porta                        					            |
    ' MODIFICATO   	:                                                                                                               |
    ' ------------------------------------------------------------------------------------------------------------------------------
    Public Function ElencoPorteCOM() As SortedList
        '
        ' --------------------------------------------
        ' RICERCA DEI NOMI DI TUTTE LE PORTE STANDARD
        ' DELLO SYSTEM OPERATIVO
        ' IN UNA CONDIZIONE
        ' OPERATIVA NORMALE DEL PC
        ' DICHIARAZIONI LOCALI
        Dim Vett_Porte_Disponibili As New SortedList ' Array Temporaneo Porte Disponibili    
        Dim Account_Loop As String
        '
        '         
        ' CONTROLLO PORTE IDENTIFICATE DAL SYSTEM OPERATIVO
        Vett_Porte_Disponibili.Capacity = My.Computer.Ports.SerialPortNames.Count
        '
        If Vett_Porte_Disponibili.Capacity > 0 Then
            '
            ' RECUPERO DI TUTTE LE PORTE COM PRESENTI
            ' NEL SYSTEM OPERATIVO
            For Each Account_Loop In My.Computer.Ports.SerialPortNames
                ' The name is upper-cased first, so a name written as "com3" is accepted as well.
                If InStr(UCase(Account_Loop), "COM", CompareMethod.Text) > 0 Then ' SE TEXT ERA SCRITTO IN MAIUSCOLO NON LO PRENDEVA
                    ' The SortedList key is the number after the first three characters minus one,
                    ' so "COM3" gets key 2 and "COM10" gets key 9. Ports therefore sort
                    ' numerically (COM9 before COM10), not as text.
                    Vett_Porte_Disponibili.Add(CType(CInt(Mid(Account_Loop, 4)) - 1, Integer), Account_Loop) ' NB : SortedList vuole un numero d'ordine
                ElseIf Account_Loop.StartsWith("/dev/") Then
                    ' Mono names the ports by their device files; they follow the COM ports.
                    Vett_Porte_Disponibili.Add(100000 + Vett_Porte_Disponibili.Count, Account_Loop)
                End If
            Next Account_Loop
            '
        End If
        '
        Return (Vett_Porte_Disponibili)
        ' ------------------------------------------------------------------------------------------------------------------------------
        '
    End Function

    ' FUNZIONE : <Prep_Combo_SelCom> -----------------------------------------------------------------------------------------------
    ' DESCRIZIONE   : Prepara la lista delle COM disponibili al boot, selezionando la prima porta trovata
    ' INPUT         : (NA)
    ' OUTPUT        : ERRORE se <0>                     											                                        |
    ' MODIFICATO    : Combo_SelCom                                                                                                  |
    ' ------------------------------------------------------------------------------------------------------------------------------
    Private Function Prep_Combo_SelCom(ByRef DropButton As ToolStripDropDownButton) As Int16
        Dim Direttiva As Integer
        Dim Vett_Porte As SortedList
        '
        ' DICHIARAZIONI LOCALI
        Vett_Porte = ElencoPorteCOM()
        ' Stays -1 when no port exists; both callers then end the application.
        Prep_Combo_SelCom = -1
        'presenza di una o più porte com
        If Vett_Porte.Count = 0 Then
            MsgBox("All Serial Ports in this System are unavailable or are nonexistent." & vbNewLine & "Correct the problem and try again.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly)
        Else : Prep_Combo_SelCom = 1
            'reset e inserimento nell'elenco porte
            DropButton.DropDownItems.Clear()
            For Direttiva = 0 To Vett_Porte.Count - 1
                DropButton.DropDownItems.Add(Vett_Porte.Values(Direttiva))
            Next Direttiva
            ' The lowest-numbered port becomes the default because the list is sorted by port
            ' number.
            DropButton.Text = DropButton.DropDownItems(0).Text
            CommPort = DropButton.Text
        End If
        '
    End Function

    ' FUNZIONE : <Update_Combo_SelCom> -----------------------------------------------------------------------------------------------
    ' DESCRIZIONE   : Aggiorna la lista delle COM disponibili durante l'esecuzione
    ' INPUT         : (NA)
    ' OUTPUT        : ERRORE se <0>                     											                                        |
    ' MODIFICATO    : Combo_SelCom                                                                                                  |
    ' ------------------------------------------------------------------------------------------------------------------------------
    Private Function Update_Combo_SelCom(ByRef DropButton As ToolStripDropDownButton) As Int16
        ' Unlike Prep_Combo_SelCom, this keeps the current selection if that port is still present
        ' and falls back to the first port only when it vanished.
        Dim Direttiva As Integer
        Dim Vett_Porte As SortedList
        Dim F_trovato As Boolean
        '
        ' DICHIARAZIONI LOCALI
        Vett_Porte = ElencoPorteCOM()
        F_trovato = False
        Update_Combo_SelCom = -1
        '
        'presenza di una o più porte com
        If Vett_Porte.Count = 0 Then
            MsgBox("All Serial Ports in this System are unavailable or are nonexistent." & vbNewLine & "Correct the problem and try again.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly)
        Else : Update_Combo_SelCom = 1
            'reset e inserimento nell'elenco porte
            DropButton.DropDownItems.Clear()
            For Direttiva = 0 To Vett_Porte.Count - 1
                DropButton.DropDownItems.Add(Vett_Porte.Values(Direttiva))
                If DropButton.Text = Vett_Porte.Values(Direttiva) Then F_trovato = True
            Next Direttiva
            If Not F_trovato Then
                DropButton.Text = DropButton.DropDownItems(0).Text
                CommPort = DropButton.Text
            End If
        End If
    End Function

#Region "GESTIONE COMANDI TASTIERA UTENTE"

    ' ------------------------------------------------------------------------------
    ' QUA GESTIAMO TUTTI I COMANDI GENERATI DA TASTIERA PER LA FORM PER L'UTENTE
    ' ------------------------------------------------------------------------------


    Private Sub Combo_Node_Selector_DropDownItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles Combo_Node_Selector.DropDownItemClicked
        '
        Combo_Node_Selector.Text = e.ClickedItem.Text
        '
        My.Settings.Node_Read = e.ClickedItem.Text
        ' The same node number is saved for both reading and writing.
        My.Settings.Node_Write = e.ClickedItem.Text
        '
        My.Settings.Save()
        '
    End Sub

#End Region

#Region "GESTIONE COMUNICAZIONE MODBUS"

    ' ------------------------------------------------------------------------------
    ' QUA INSERIAMO TUTTE LE FUNZIONI PER GESTIRE LA COMUNICAZIONE MODBUS
    ' ------------------------------------------------------------------------------

    Private Sub Modbus1_MDB_StartRX() Handles Modbus1.MDB_StartRX
        '
        ' ----------------------------------------------
        ' SI E' INIZIATA LA RICEZIONE SU PORTA SERIALE
        ' ----------------------------------------------
        '
        Comando_Led(Led_RX, LedColor_RX_On)
        '
    End Sub
    
    Private Sub Modbus1_MDB_StopRX() Handles Modbus1.MDB_StopRX
        '
        ' ----------------------------------------------
        ' SI E' TERMINATA LA RICEZIONE SU PORTA SERIALE
        ' ----------------------------------------------
        '
        Comando_Led(Led_RX, LedColor_RX_Off)
        '
    End Sub
    
    Private Sub Modbus1_MDB_StartTX() Handles Modbus1.MDB_StartTX
        '
        ' ----------------------------------------------
        ' SI E' INIZIATA LA TRASMISSIONE SU PORTA SERIALE
        ' ----------------------------------------------
        '
        Comando_Led(Led_TX, LedColor_TX_On)
        '
    End Sub
    
    Private Sub Modbus1_MDB_StopTX() Handles Modbus1.MDB_StopTX
        '
        ' ------------------------------------------------
        ' FINITA TRASMISSIONE SU PORTA SERIALE DIFFERITA
        ' ------------------------------------------------
        '
        Comando_Led(Led_TX, LedColor_TX_Off)
        '
    End Sub

    ''' <summary>
    ''' Errors light the lamp, add to the running count and show the text. The lamp and text clear
    ''' at the next cycle end, while the count stays.
    ''' </summary>
    Private Sub MDB_Error(ByVal Descrizione As String) Handles Modbus1.MDBError
        '
        ' -----------------------------------------
        ' E' STATO RILEVATO UN ERRORE
        ' SEGNALAZIONE TRAMITE STATUS BAR USER
        ' -----------------------------------------
        Led_ERR.BackColor = LedColor_ERR_On
        ErrorCount += 1
        ErrButton.Text = ErrorCount
        Status_Message.Text = Descrizione
        Status_Message.BackColor = Color.Salmon
        '
    End Sub
    
    ''' <summary>
    ''' A completed cycle clears the error lamp and message, so an error stays visible only until
    ''' the next finished transaction.
    ''' </summary>
    Private Sub Modbus1_MDB_End() Handles Modbus1.MDBEnd
        '
        ' ----------------------------------------------
        ' SI E' TERMINATO IL CICLO DI RICEZIONE 
        ' ----------------------------------------------
        Led_ERR.BackColor = LedColor_ERR_Off
        Status_Message.Text = ""
        Status_Message.BackColor = Color.White
        '
    End Sub

    ' --------------------------------------------
    ' FUNZIONE PER COMANDO LED
    ' --------------------------------------------
    Private Delegate Sub SetColorCallback(ByVal control As ToolStripStatusLabel, ByVal color As Color)
    ''' <summary>
    ''' Lamp events can arrive from a non-UI thread; the call is marshalled to the thread that owns
    ''' the status bar.
    ''' </summary>
    Private Sub Comando_Led(ByVal control As ToolStripStatusLabel, ByVal color As Color)
        '
        If Me.BarraDiStato.InvokeRequired Then
            Dim d As New SetColorCallback(AddressOf Comando_Led)
            ' Invoke waits until the UI thread has repainted the lamp, so the serial thread is
            ' held for that time.
            Me.Invoke(d, New Object() {control, color})
        Else
            control.BackColor = color
            ' The UI thread is normally busy in the polling loop, so the lamp is repainted at once
            ' instead of at the next idle moment.
            My.Application.DoEvents()
        End If
        '
    End Sub
#End Region


    Private Sub Resize_Controlli_Utente()
        '
        ' RESIZING DEI CONTROLLI DI USER

    End Sub


    Private Sub Disponi_Tutto_User()
        '
        ' INIZIALIZZA LO SCHERMO IN UNO STATO DI DEFAULT
        '
        My.Application.DoEvents()
        '
        GO_STOP.Text = "GO"
        GO_STOP.BackColor = Color.LightGreen
        Combo_SelCOM.Enabled = True
        '
        F_Device_Connesso = False
        '
        Set_Disconnessione_User()
        '
        Status_Message.BackColor = Color.White
        '
    End Sub
    
    ''' <summary>
    ''' The display is reset only if the child form has not been disposed, which closing it by the
    ''' user would cause.
    ''' </summary>
    Private Sub Set_Disconnessione_User()
        '
        ' IMPOSTA LO STATO "GO" DELLO SCHERMO
        If Form_BY11250.IsDisposed = False Then Form_BY11250.Initialize_Display()

        Combo_Node_Selector.Enabled = True
        '
    End Sub

    ''' <summary>
    ''' Loads the register tables, builds one read command per table, then polls until stop is
    ''' requested or the device is marked disconnected.
    ''' </summary>
    Private Sub Set_Connessione_User()
        '
        Dim PathName As String
        '
        ' IMPOSTA LO STATO "STOP" DELLO SCHERMO
        '
        ' Gestione directory
        Dim Path As String
        '
        Try
            ' The folder name is fixed; the register definition files are expected inside it under
            ' the program folder.
            PathName = "\MDBConfig_Resources\" & "_SET_BY11250_01_01_01"
            Path = My.Application.Info.DirectoryPath & PathName
            '
            My.Computer.FileSystem.CreateDirectory(Path)
            '
            If Not Prepara_Registri(Path) Then
                ' On failure the screen returns to the GO state and no polling starts.
                MsgBox("Errore apertura Files di definizione registri. Controllare se presenti in " & Path, MsgBoxStyle.Critical)
                Disponi_Tutto_User()
                F_Richiesta_Connessione = False
                Exit Sub
            End If
            '
        Catch ex As Exception
            MsgBox(ex.Message)
            Disponi_Tutto_User()
            F_Richiesta_Connessione = False
            Exit Sub
        End Try
        '
        ' COSTRUISCE UN'ARRAY BIDIMENSIONALE DOVE
        ' STRUTTURA REGISTRI BY11250
        ' ---------------------------
        ' la coppia N,M
        ' N INDIVIDUERA' IL NODO DELLA TABELLA 
        ' M INDIVIDUERA' L'INDIRIZZO DEL REGISTRO INTERNO ALLA TABELLA
        ' PER fARE QUESTO IL MODO PIU' SEMPLICE CONSISTE NEL LEGGERE LA LISTA DEI REGISTRI
        ' E RIFARLA COSTRUENDO UN SORTEDLIST
        ReDim GruppiRegistri(TabellaRegistri.Count() - 1)
        '
        For I00 As Integer = 0 To GruppiRegistri.Count - 1 ' scorre tutte le tabelle (preset, letture, memoria
            ' Min starts at the top of the 16-bit range and Max at zero, so the first register
            ' sets both.
            GruppiRegistri(I00).MinAddress = 65535
            GruppiRegistri(I00).MaxAddress = 0
            GruppiRegistri(I00).Nodo_Registro = New SortedList
            '
            Dim NodoTabella As String = Combo_Node_Selector.Text
            For I01 As Integer = 0 To TabellaRegistri(I00).Registri.Count - 1 ' scorre tutti i registri della Ram
                Dim IndirizzoRegistro As Integer = CInt(TabellaRegistri(I00).Registri(I01).Indirizzo)
                If Not GruppiRegistri(I00).Nodo_Registro.ContainsKey(IndirizzoRegistro) Then  ' Verifica presenza chiave
                    ' Duplicate addresses in one table are skipped, so the first definition wins.
                    ' A "BBBB" register counts as address+1 for the upper end of the span, while
                    ' its key and the lower end stay the original address.
                    GruppiRegistri(I00).Nodo_Registro.Add(IndirizzoRegistro, NodoTabella)
                    ' individuazione indirizzo min ram I00
                    If GruppiRegistri(I00).MinAddress >= IndirizzoRegistro Then GruppiRegistri(I00).MinAddress = IndirizzoRegistro
                    ' verifica se il registro è a byte che sono due per registro
                    If TabellaRegistri(I00).Registri(I01).AllineamentoBytes = "BBBB" Then IndirizzoRegistro += 1
                    ' individuazione indirizzo max ram I00
                    If GruppiRegistri(I00).MaxAddress <= IndirizzoRegistro Then GruppiRegistri(I00).MaxAddress = IndirizzoRegistro
                End If
            Next
        Next
        '
        ' COSTRUZIONE STRUTTURA COMANDO MODBUS FUNZIONE 03:04
        Dim I10 As Integer
        '
        I10 = 0
        ModbusReadCommand = Nothing ' Resetta tutti i comandi MODBUS_READ
        ModbusRispostaRead = Nothing ' Resetta tutti i comandi MODBUS_READ
        F_REQ_MDB_READ = Nothing

        ' Costruisce i comandi Modbus di tipo Read
        I10 = 0
        For I00 As Integer = 0 To GruppiRegistri.Count - 1
            ' The span covers every address from lowest to highest, gaps included. For example,
            ' min 100 and max 224 give 125 registers in one request.
            Dim LenMDBRead = GruppiRegistri(I00).MaxAddress - GruppiRegistri(I00).MinAddress + 1
            Dim NumNode = Combo_Node_Selector.Text
            ' The start is the first key of the sorted list, which is the lowest register address
            ' in the table. A table with no registers cannot reach this point without an
            ' exception.
            Dim StartAddress = CInt(GruppiRegistri(I00).Nodo_Registro.GetKey(0))
            ' 125 is the Modbus limit for registers returned by one function 03 request. The whole
            ' connection is refused rather than splitting the read.
            If LenMDBRead > 125 Then
                MsgBox("Interval reading of registers too large for the node " & GruppiRegistri(I00).Nodo_Registro.GetByIndex(0) & " (must be max 125). Consider splitting registers on multiple tables.", MsgBoxStyle.Exclamation)
                Disponi_Tutto_User()
                F_Richiesta_Connessione = False
                Exit Sub
            End If
            ' Only the command array keeps earlier entries. The response and flag arrays are
            ' recreated at the new size each pass, so they end up all Nothing or False with one
            ' slot per command.
            ReDim Preserve ModbusReadCommand(I10)
            ReDim ModbusRispostaRead(I10)
            ReDim F_REQ_MDB_READ(I10)
            '
            ModbusReadCommand(I10).Nodo = CByte(NumNode)
            ' Only function 03 is ever issued here.
            ModbusReadCommand(I10).Funzione = &H3
            ' Splits the start address into high and low bytes. For example, 300 gives IndirizzoH
            ' 1 and IndirizzoL 44.
            ModbusReadCommand(I10).IndirizzoH = Int(StartAddress / 256)
            ModbusReadCommand(I10).IndirizzoL = Int(StartAddress Mod 256)
            ModbusReadCommand(I10).DataH = 0
            ' The count always fits in the low byte because it was capped at 125 above.
            ModbusReadCommand(I10).DataL = LenMDBRead
            '
            I10 += 1
        Next
        '
        ' GESTIONE GRAFICA
        Combo_Node_Selector.Enabled = False
        '
        ' START COMUNICATION : SI IMPOSTA IL NOME DELLA PORTA COM DAL PULSANTE
        CommPort = Combo_SelCOM.Text
        ' Speed and timing are taken from the saved settings, not from the combo text.
        Bitrate = My.Settings.Bitrate
        InterFrameDelay = My.Settings.InterframeTime
        TimeOut = My.Settings.Timeout
        '
        Do While F_Richiesta_Connessione
            ' This loop runs on the UI thread. DoEvents here, and in the waits inside Exec_Modbus,
            ' is the only way clicks (STOP, node, port, speed) are handled while polling.
            My.Application.DoEvents()
            ReadRegs()
            Select Case Form_BY11250.Update_Display(ModbusRispostaRead)
                Case 2
                    ' 2 strumento non valido (commessa non congruente con il tipo di strumento connesso)
                    MsgBox("Lo strumento connesso non è BY11250", MsgBoxStyle.Critical)
                    Disponi_Tutto_User()
                    F_Richiesta_Connessione = False
            End Select
            ' ReadRegs clears F_Device_Connesso once the request flag is off, which ends the loop
            ' on the next pass.
            If Not F_Device_Connesso Then
                Disponi_Tutto_User()
                F_Richiesta_Connessione = False
            End If
            ' A 50 ms pause between polling cycles.
            Threading.Thread.Sleep(50) ' Modifica 1.1
        Loop
        '
    End Sub
    ''' <summary>
    ''' Creates the node and speed buttons and shows the instrument form as an MDI child. The form
    ''' size is derived from that child.
    ''' </summary>
    Private Sub CreaControlliUser()
        '
        ' INIZIALIZZA LO SCHERMO IN UNO STATO DI DEFAULT
        '
        ' -----------------------------------
        ' CREAZIONE PULSANTE SELEZ_DEV NODO
        ' -----------------------------------
        Combo_Node_Selector.DropDownItems.Clear()
        '
        For I As Integer = 1 To 255
            ' PER DEFAULT q con 1 solo progetto utilizziamo lo slave id numero 1 (al momento abbiamo previsto un max di 4 progetti)
            My.Application.DoEvents()
            ' Node numbers 1 to 255; item 0 ("1") is the default unless a saved node matches.
            Combo_Node_Selector.DropDownItems.Add(I).ToString()
        Next

        '
        Combo_Node_Selector.Text = Combo_Node_Selector.DropDownItems(0).Text
        '
        ' TENTATIVO RECUPERO NODO DI DEFAULT SE POSSIBILE
        '
        For I As Integer = 0 To Combo_Node_Selector.DropDownItems.Count - 1
            My.Application.DoEvents() 'serve per aggiornare il layout
            ' The saved node is restored only if it matches one of the listed numbers.
            If My.Settings.Node_Read = Combo_Node_Selector.DropDownItems(I).Text Then
                Combo_Node_Selector.Text = My.Settings.Node_Read
            End If
        Next
        ' ------------------------------
        ' GESTIONE CHILD FORM GLI ALTRI 
        ' ------------------------------
        Me.IsMdiContainer = True ' Indica Mdi_Form come contenitore
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' The window width follows the child form. Its height adds the two bars, the skin bar and
        ' a 4-pixel margin.
        Me.Width = Form_BY11250.Width + 4
        Me.MaximizeBox = False
        '
        Dim Sky As New Skinner.FormSkin()
        Me.Controls.Add(Sky)
        Sky.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        '
        Me.Height = Form_BY11250.Height + BarraComandi.Height + BarraDiStato.Height + 4 + Sky.Height ' MODIFICA 1.1
        Me.CenterToScreen()

        ' da qua
        My.Application.DoEvents()
        ' The child can be attached only because this form was made an MDI container just above.
        Form_BY11250.MdiParent = Me
        Me.Visible = True
        Form_BY11250.Show()
        My.Application.DoEvents()
        ' a qua
        ' ------------------------------
        ' PRIMO PULSANTE
        ' ------------------------------
        With Combo_Node_Selector
            .Name = "TSSB_NodeSelector"
            .AutoSize = False
            .Width = 120
            .Height = 64
            .Image = My.Resources.Rete
            .ImageScaling = ToolStripItemImageScaling.None
            .BackColor = Color.LightCoral
            .Tag = "SelNODE"
            .Font = New Font(Font, FontStyle.Bold)
            .ToolTipText = "Numero di Nodo MODBUS"

        End With
        BarraComandi.Items.Add(Combo_Node_Selector) ' AGGIUNGE LA DROP DOWN COMBO ALLA BARRA DEI COMANDI
        '
        ' SETTAGGIO PULSANTE VELOCITA COM
        '
        Combo_SelSpeedCOM.DropDownItems.Clear()
        '
        Combo_SelSpeedCOM.Text = ""
        Combo_SelSpeedCOM.DropDownItems.Add("115200")
        Combo_SelSpeedCOM.DropDownItems.Add("230400")
        Combo_SelSpeedCOM.DropDownItems.Add("460800")

        ' The saved speed is shown even if it is not one of the three listed values.
        Combo_SelSpeedCOM.Text = My.Settings.Bitrate
        Bitrate = Combo_SelSpeedCOM.Text
        '     
    End Sub

    Private Sub User_Savesettings()
        '
        ' SALVA LE IMPOSTAZIONI UTENTE FORZATO
        '
        My.Settings.Save()
        '

    End Sub

#Region "FUNZIONI LETTURA SCRITTURA REGISTRI"

    ' ------------------------------------------------------------------------------
    ' QUI SUB INERENTI LA GESTIONE REGISTRI DISPLAY 
    ' ETC
    ' ------------------------------------------------------------------------------
    Public Function ReadRegs() As Boolean
        '
        ReadRegs = False
        '
        If F_Richiesta_Connessione Then
            ' LETTURA NODI DISPLAY SELEZIONATO 
            Function_03_04()
            ' ESECUZIONE LOOP DI ACCESSO MODBUS
            For I As Integer = 0 To ModbusReadCommand.Count - 1
                ' Commands run one after another, and each response lands at the same index as its
                ' command. The display update relies on that pairing.
                ModbusRispostaRead(I) = Exec_Modbus(ModbusReadCommand(I))
            Next
            '
        Else
            ' With no request pending, the device is marked disconnected so the polling loop
            ' exits.
            F_Device_Connesso = False
        End If
        '
        ReadRegs = True
        '
    End Function

    Private Sub Function_03_04()
        '
        Dim I As Integer
        '
        If ModbusReadCommand Is Nothing Then Exit Sub
        '
        For I = 0 To ModbusReadCommand.Count - 1
            ' Port settings are copied into each command only the first time after a connect.
            ' F_REQ_MDB_READ is reset only when the commands are rebuilt, so later port or speed
            ' changes wait for the next connection.
            If Not F_REQ_MDB_READ(I) Then
                ModbusRispostaRead(I) = Nothing  ' Ro 7.52
                ModbusReadCommand(I).PortSettings.CommPort = CommPort
                ModbusReadCommand(I).PortSettings.Bitrate = Bitrate
                ModbusReadCommand(I).PortSettings.InterframeDelay = InterFrameDelay
                ModbusReadCommand(I).PortSettings.TimeOut = TimeOut
                F_REQ_MDB_READ(I) = True
            End If
        Next
        '
    End Sub

    ''' <summary>
    ''' Blocks the caller until one Modbus transaction finishes, then closes the port whether or not
    ''' it failed.
    ''' </summary>
    Private Function Exec_Modbus(ByVal MatriceComando As Comando_Modbus) As BufferMDB_Rx
        '
        ' ESECUZIONE DEL PROTOCOLLO MODBUS
        '
        ' DICHIARAZIONI LOCALI
        '
        Exec_Modbus = Nothing

        ' DICHIARAZIONI LOCALI

        Dim Command As Byte()
        Dim Buffer As Array
        '
        Dim Modbus_Return As BufferMDB_Rx = Nothing
        '
        Do While Modbus1.MDBBusyFlag = True
            ' Waits for any transaction still running. Message pumping here can run other
            ' handlers, including a nested poll, before this one sends.
            My.Application.DoEvents()
        Loop
        ' ------------------------------------------------------------------------------
        ' IMPOSTAZIONE VELOCITA SERIAL COMMUNICATION XR232	
        ' ------------------------------------------------------------------------------			
        '
        Modbus1.PortName = MatriceComando.PortSettings.CommPort ' Porta Com 
        Modbus1.BaudRate = MatriceComando.PortSettings.Bitrate ' BaudRate
        Modbus1.MDBRxTimeout = MatriceComando.PortSettings.TimeOut ' Receive TimeOut
        Modbus1.MDBRxInterframeTime = MatriceComando.PortSettings.InterframeDelay ' Interframe Time
        ' Fixed 8 data bits, one stop bit, no parity, RTU framing; only the port name, speed and
        ' timing come from the settings.
        Modbus1.DataBits = 8
        Modbus1.StopBits = StopBits.One ' One stop bit	
        Modbus1.Parity = Parity.None ' No parity
        Modbus1.MDBASCIIMode = False ' ASCII Mode
        '
        Dim I As Integer
        '
        ' ---------------------------
        ' GESTIONE MODBUS RTU MASTER
        ' ---------------------------
        '
        Command = New Byte() {0, 0, 0, 0, 0, 0}
        ' Six-byte RTU request: node, function, start address high and low, register count high
        ' and low.
        Command(0) = MatriceComando.Nodo
        Command(1) = MatriceComando.Funzione
        Command(2) = MatriceComando.IndirizzoH
        Command(3) = MatriceComando.IndirizzoL
        Command(4) = MatriceComando.DataH
        Command(5) = MatriceComando.DataL
        Modbus1.MDBCommand = CType(Command, Byte()) ' Preparazione Buffer Comando Modbus RTU Master
        ' The send returns at once; completion is detected by MDBBusyFlag dropping in the loop
        ' below.
        Modbus1.MDBSend()
        '
        ' ------------------------------------------------------------------------------
        ' INIZIO ATTESA ESEGUZIONE COMUNICAZIONE MODBUS
        ' ------------------------------------------------------------------------------
        '
        Do While Modbus1.MDBBusyFlag = True
            My.Application.DoEvents()
        Loop
        '
        ' -------------------------------
        ' ACCESO RAW DATA
        ' -------------------------------
        '
        Buffer = Modbus1.MDBRawReceived
        '
        Modbus_Return.Nodo = MatriceComando.Nodo
        Modbus_Return.Funzione = MatriceComando.Funzione
        '
        If Modbus1.MDBErrorFlag Then
            ' On error the buffer stays empty and TipoErrore holds the error type from the master.
            Modbus_Return.F_RispOK = False
            Modbus_Return.TipoErrore = Modbus1.MDBErrorType
        Else
            Modbus_Return.F_RispOK = True
            Modbus_Return.TipoErrore = ""
            '
            ' -------------------------------
            ' ACCESO CONVERTED DATA
            ' -------------------------------
            '
            Buffer = Modbus1.MDBReadArray
            ' With no converted data the response still reports success but carries no registers.
            If Not Buffer Is Nothing Then
                For I = 0 To Buffer.Length - 1
                    My.Application.DoEvents()
                    ' The array grows by one entry per returned register, so its length equals the
                    ' register count.
                    ReDim Preserve Modbus_Return.BufferMDBRx(I)
                    Modbus_Return.BufferMDBRx(I).Registro = CInt(Buffer(I).Register)
                    Modbus_Return.BufferMDBRx(I).Valore = CInt(Buffer(I).Value)
                Next
            End If
        End If
        '
        ' ------------------------------
        ' CLOSE PORTA COM
        ' ------------------------------
        '
        If Modbus1.IsOpen Then Modbus1.Close()
        '
        Exec_Modbus = Modbus_Return
        '
    End Function

#End Region


End Class
