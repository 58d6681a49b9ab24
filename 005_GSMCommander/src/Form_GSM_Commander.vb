Imports System.IO.Ports
Imports Skinner

Public Class Form_GSM_Commander
    'Porta COM attualmente in uso
    Public CommPort As String
    'Bitrate attualmente in uso
    Public Bitrate As String

    'BARRA DEI COMANDI SUPERIORE
    Private BarraComandi As New ToolStrip
    'BARRA DEI MESSAGGI DI STATO E SPIE LUMINOSE
    Private BarraDiStato As New StatusStrip

    'SPIA DI TRASMISSIONE
    Private Led_TX As New ToolStripStatusLabel
    Private LedColor_TX_Off As Color = Color.Olive
    Private LedColor_TX_On As Color = Color.Yellow
    Public WithEvents Timer_Timeout_Led_TX As New Timer

    'SPIA DI RICEZIONE
    Private Led_RX As New ToolStripStatusLabel
    Private LedColor_RX_Off As Color = Color.DarkGreen
    Private LedColor_RX_On As Color = Color.GreenYellow
    Public WithEvents Timer_Timeout_Led_RX As New Timer

    'SPIA DI ERRORE
    Private Led_ERR As New ToolStripStatusLabel
    Private LedColor_ERR_Off As Color = Color.DarkRed
    Private LedColor_ERR_On As Color = Color.Red

    'MESSAGGIO DI STATO
    Private Status_Message As New ToolStripStatusLabel

    'PULSANTE PER RESETTARE LA VARIABILE Errorcount
    Private WithEvents ErrButton As New ToolStripButton
    ''' <summary>
    ''' Counts timeouts and SIM errors and is shown on ErrButton; clicking the button resets it to
    ''' 0.
    ''' </summary>
    Private ErrorCount As UInteger = 0

    'PULSANTE DI CONNESSIONE ATTIVATO/DISATTIVATO
    Private WithEvents GO_STOP As New ToolStripButton

    'LISTA DELLE PORTE DISPONIBILI E SCELTA DELLA PORTA COM
    Private WithEvents Combo_SelCOM As New ToolStripDropDownButton

    'LISTA DELLE VELOCITA' ( Bitrate ) DISPONIBILI PER LA PORTA COM SELEZIONATA
    Private WithEvents Combo_SelSpeedCOM As New ToolStripDropDownButton

    'Flag mantenuti a TRUE finchè il programma rimane avviato
    Private F_StartProg As Boolean
    'Flag di richiesta di arresto della connessione
    Private F_Go_Stop As Boolean
    'Flag di richiesta di connessione/disconnessione
    Private F_Richiesta_Connessione As Boolean
    'Flag di richiesta connessione attiva
    Private F_Device_Connesso As Boolean

    'CLASSE DI GESTIONE DELLE SKIN grafiche ( e DEL BORDO DELLA MAIN FORM )
    Private FormSkinner As FormSkin

    'INTERVALLO IN MILLISECONDI TRA I CICLI DEL TIMER PRINCIPALE
    Private Const K_IntervalloTimerPrincipale As Integer = 250
    'TIMER PRINCIPALE
    Private WithEvents TimerPrincipale As New Timer

    'TIMER USATO PER MISURARE GLI INTERVALLI TRA I CARATTERI RICEVUTI DA UNA PORTA COM 
    Private tmWrChar As New MyTimer1

#Region "VARIABILI COMUNI A (QUASI) TUTTI I SOFTWARE"
    'Oggetto della Class System.IO.Ports.Serialport per la gestione della porta COM
    Private WithEvents _serialPort As SerialPort
    'Immagine della finestra di ricezione dati
    Private Immagine_Finestra_RX As String
    'Flag verificatosi evento RX dalla porta COM
    Private F_AvvenutaRX As Boolean
#End Region

#Region "Variabili locali al Master"
    ''' <summary>
    ''' Each button handler disables its own button and raises one of these flags. The polling loop
    ''' serves each flag at most once per pass, and the function that serves it re-enables the
    ''' button.
    ''' </summary>
    Private F_Req_PIN1_OnOff As Boolean = False
    Private F_Req_Query_PIN1 As Boolean = False
    Private F_Req_Change_PIN1 As Boolean = False
    Private F_Req_Factory_Config As Boolean = False
    Private F_Req_Sel_Phonebook As Boolean = False
    Private F_Req_Read_Phonebook As Boolean = False

#End Region

    Private Sub Form_GSM_Commander_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title & " - " & My.Application.Info.Version.ToString

        'Apertura sub-esecutivo Form frontale di Controllo e Visualizzazione terminale
        FormSkinner = New FormSkin
        Me.Controls.Add(FormSkinner)
        FormSkinner.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Me.Width = 760
        ' Client height is 500 plus the skinner height. It is set before CenterToScreen, so the
        ' form is centred at its final size.
        Me.Height = 500 + FormSkinner.Height
        Me.CenterToScreen()

        'Creazione di tutti gli strumenti grafici ( SOLO PRIMA VOLTA )
        CreaControlliTerminal()
        CreaControlliUser()

        Disponi_Tutto_Terminal()
        Disponi_Tutto_User()

    End Sub

    Private Sub Form_GSM_Commander_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Ridimensionamento e ricollocazione grafica dei controlli utente interni al MAIN FORM
        Resize_Controlli_Utente()
    End Sub

    ''' <summary>
    ''' Settings are saved before End because End stops the process at once. End is also what stops
    ''' the DoEvents loops, which would otherwise keep running with the form gone.
    ''' </summary>
    Private Sub Form_GSM_Commander_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'SALVA IN CARICO I SETTAGGI EFFETTUATI SUL MODULO TERMINAL VT-100
        My.Settings.PortaCOM = CommPort
        My.Settings.Bitrate = Bitrate

        'SALVA IN CARICO I SETTAGGI EFFETTUATI SULL'APPLICAZIONE UTENTE
        User_Savesettings()

        'salva in Memoria tutti i valori di configurazione
        My.Settings.Save()

        'chiusura forzata dell'applicazione se l'utente chiude il Form principale
        End
    End Sub


    'Click su Pulsante principale di controllo Connessione/Disconnessione
    Private Sub GO_STOP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GO_STOP.Click
        'DISATTIVA IL PULSANTE
        GO_STOP.Enabled = False

        ' Only the first click runs this branch, and Set_Connessione_User does not return to it:
        ' from then on the whole program runs inside this Click handler, kept responsive by
        ' DoEvents in the polling loops. Every later click only raises F_Go_Stop, which those
        ' loops read to stop or restart a session.
        If F_StartProg = False Then
            'All'accensione del programma il pulsante GO è già attivo
            F_StartProg = True
            F_Richiesta_Connessione = True
            'Attiva / Disattiva lo stato di connessione
            Connetti_Disconnetti()
            'riabilita il pulsante principale in entrambi i casi ( Connetti/Disconnetti )
            GO_STOP.Enabled = True
            'Apre la vera applicazione Utente dopo aver allestito il terminale di comunicazione
            Set_Connessione_User()
        Else
            'Tutte le operazioni successive all'avvio
            F_Go_Stop = True
        End If
    End Sub

    'Aggiorna la lista COM presenti nel tuo Computer
    Private Sub Combo_SelCOM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo_SelCOM.Click
        Aggiorna_Lista_Porte_COM()
    End Sub

    'Cambio dell'elemento di selezione di PORTA COM
    Private Sub Combo_SelCOM_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Combo_SelCOM.DropDownItemClicked
        ' Saved at once because Set_Connessione_User reads My.Settings.PortaCOM, not CommPort.
        Combo_SelCOM.Text = e.ClickedItem.Text
        CommPort = Combo_SelCOM.Text

        My.Settings.PortaCOM = CommPort
        My.Settings.Save()

    End Sub

    'Cambio dell'elemento di selezione della VELOCITA' ( Bitrate ) per la Porta COM
    Private Sub Combo_SelSpeedCOM_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Combo_SelSpeedCOM.DropDownItemClicked
        ' Saved at once because the polling loop reapplies My.Settings.Bitrate on every pass.
        Combo_SelSpeedCOM.Text = e.ClickedItem.Text
        Bitrate = Combo_SelSpeedCOM.Text

        My.Settings.Bitrate = Bitrate
        My.Settings.Save()

    End Sub

    Private Sub errbutton_click(sender As Object, e As System.EventArgs) Handles ErrButton.Click
        ErrorCount = 0
        sender.text = ErrorCount
        Return
    End Sub

#Region "Struttura grafica e rifornimento Dati della finestra di terminale"

    ''' <summary>
    ''' One-shot timer: each Tick turns the LED off and stops the timer, and WriteAT_Command
    ''' restarts it for every command.
    ''' </summary>
    Private Sub LedTx_StopTX() Handles Timer_Timeout_Led_TX.Tick
        'DESELEZIONA I CONTROLLI DI TRASMISSIONE DATI
        Led_TX.BackColor = LedColor_TX_Off
        Timer_Timeout_Led_TX.Stop()
    End Sub

    Private Sub LedRx_StopRX() Handles Timer_Timeout_Led_RX.Tick
        'DESELEZIONA I CONTROLLI DI RICEZIONE DATI
        Led_RX.BackColor = LedColor_RX_Off
        Timer_Timeout_Led_RX.Stop()
    End Sub

    ''' <summary>
    ''' Sets the GO/STOP button and F_Device_Connesso from F_Richiesta_Connessione. It does not open
    ''' or close the port.
    ''' </summary>
    Private Sub Connetti_Disconnetti()
        Try
            'RENDE PERMANENTEMENTE SELEZIONABILI I LED DI TX E RX DEL TERMINALE
            Led_TX.Visible = True
            Led_RX.Visible = True
            Led_ERR.Visible = True
            If F_Richiesta_Connessione Then
                'il flag di richiesta connessione è attivo
                My.Application.DoEvents()
                ' The port list is locked while connected; the speed list stays enabled because
                ' the rate is reapplied on every pass.
                Combo_SelCOM.Enabled = False
                GO_STOP.Text = "STOP"
                GO_STOP.Image = My.Resources.sign_stop
                GO_STOP.BackColor = Color.Green
                F_Device_Connesso = True
            Else
                'il Flag di richiesta connessione è NON attivo
                GO_STOP.Text = "GO"
                GO_STOP.Image = My.Resources.signal_flag_checkered
                GO_STOP.BackColor = Color.LightGreen
                Combo_SelCOM.Enabled = True
                F_Device_Connesso = False
                ' Disconnection turns the LEDs off and clears F_Richiesta_Connessione.
                Disponi_Tutto_Terminal()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Disponi_Tutto_Terminal()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every click of the port list. It reloads the ports and reselects the saved port if
    ''' it is still present; otherwise it saves the shown port as the new default. With no ports at
    ''' all the program ends.
    ''' </summary>
    Private Sub Aggiorna_Lista_Porte_COM()
        Dim F_SelOk As Boolean = False
        Dim DropButton As Object

        'Update delle COM Port disponibili
        If Update_Combo_SelCom(Combo_SelCOM) < 0 Then
            End
        End If

        'UPDATE DELLA SELEZIONE della porta COM
        For Each DropButton In Combo_SelCOM.DropDownItems
            'Attiva la selezione della COM salvata in memoria
            If My.Settings.PortaCOM = DropButton.text Then
                Combo_SelCOM.Text = My.Settings.PortaCOM
                F_SelOk = True
            End If
        Next
        If F_SelOk = False Then
            'La COM di memoria non è presente ( modificata/cambiata nella connessione fisica TERMINAL )
            'Forza l'uso della nuova porta COM alla chiusura dell'applicazione
            My.Settings.PortaCOM = Combo_SelCOM.Text
            My.Settings.Save()
        End If
        CommPort = Combo_SelCOM.Text
    End Sub

    Private Sub Disponi_Tutto_Terminal()
        'DISPONE TUTTI I CONTROLLI PER UNA NUOVA APERTURA DI COMUNICAZIONE SERIALE
        'azzera le spie luminose nella barra di stato
        Led_TX.BackColor = LedColor_TX_Off
        Led_RX.BackColor = LedColor_RX_Off
        Led_ERR.BackColor = LedColor_ERR_Off

        'rende connettibile la porta COM in input
        F_Richiesta_Connessione = False
    End Sub

    Private Sub CreaControlliTerminal()
        'crea gli strumenti,le barre grafiche e le spie luminose dello stato della porta seriale input
        Dim DropButton As Object
        Dim SomeFont As Font

        'BARRA DEI COMANDI SUPERIORE
        With BarraComandi
            .AutoSize = False
            .Height = 68
            .BackgroundImage = My.Resources.Sfuma_Blu_01R
            .BackgroundImageLayout = ImageLayout.Tile
        End With
        Me.Controls.Add(BarraComandi)

        'BARRA DI STATO INFERIORE
        With BarraDiStato
            .BackgroundImage = My.Resources.Sfuma_Blu_01R
        End With
        Me.Controls.Add(BarraDiStato)

        'PULSANTE DI GO STOP == CONNESSIONE DISCONNESSIONE DEVICE
        With GO_STOP
            .AutoSize = False
            .Width = 120
            .Height = 64
            .Text = "GO"
            .Tag = "GO_STOP"
            .Image = My.Resources.signal_flag_checkered
            .ImageScaling = ToolStripItemImageScaling.None
            .BackColor = Color.LightGreen
            SomeFont = New Font(Me.Font, FontStyle.Bold)
            .Font = SomeFont
        End With
        BarraComandi.Items.Add(GO_STOP)


        'COMBO BOX DI SELEZIONE COM
        With Combo_SelCOM
            .Name = "TSSB_PortaCom"
            .AutoSize = False
            .Width = 120
            .Height = 64
            .Image = My.Resources.Cannon_9p_64_01
            .ImageScaling = ToolStripItemImageScaling.None
            .BackColor = Color.Gold
            .Tag = "SelCOM"
            SomeFont = New Font(Me.Font, FontStyle.Bold)
            .Font = SomeFont
        End With
        BarraComandi.Items.Add(Combo_SelCOM)
        'Carica i valori all'interno della Combo_SelCOM - DropDownButton
        If Prep_Combo_SelCom(Combo_SelCOM) < 0 Then
            End
        End If
        ' The saved port replaces the first-port default only when it is still present.
        For Each DropButton In Combo_SelCOM.DropDownItems
            'Attiva la selezione della COM salvata in memoria
            If My.Settings.PortaCOM = DropButton.text Then
                Combo_SelCOM.Text = My.Settings.PortaCOM
                CommPort = Combo_SelCOM.Text      'forza un default sulla COM
            End If
        Next


        'COMBOBOX DI SELEZIONE BITRATE
        With Combo_SelSpeedCOM
            .Name = "TSSB_SpeedCom"
            .AutoSize = False
            .Width = 120
            .Height = 64
            .Image = My.Resources.gauge
            .ImageScaling = ToolStripItemImageScaling.None
            .BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
            .Tag = "SelSpeedCOM"
            SomeFont = New Font(Me.Font, FontStyle.Bold)
            .Font = SomeFont
        End With
        BarraComandi.Items.Add(Combo_SelSpeedCOM)
        'carica i valori all'interno della Combo_SelSpeedCOM - DropDownButton
        Prep_Combo_SelBitrate(Combo_SelSpeedCOM)
        ' The saved rate is shown as it is, even when it is not one of the listed rates.
        Combo_SelSpeedCOM.Text = My.Settings.Bitrate
        Bitrate = Combo_SelSpeedCOM.Text

        'PREPARA TUTTE LE SPIE LUMINOSE
        With Led_TX
            .Text = "T"
            .BackColor = LedColor_TX_Off
            .AutoSize = False
            .BorderStyle = Border3DStyle.Sunken
            .BorderSides = CType(ToolStripStatusLabelBorderSides.All, ToolStripStatusLabelBorderSides)
            .Width = 17
            .Height = 17
        End With
        BarraDiStato.Items.Add(Led_TX)   'aggiunge il controllo Led_TX sulla barra di stato

        With Led_RX
            .Text = "R"
            .BackColor = LedColor_RX_Off
            .AutoSize = False
            .BorderStyle = Border3DStyle.Sunken
            .BorderSides = CType(ToolStripStatusLabelBorderSides.All, ToolStripStatusLabelBorderSides)
            .Width = 17
            .Height = 17
        End With
        BarraDiStato.Items.Add(Led_RX)   'aggiunge il controllo Led_RX sulla barra di stato

        With Led_ERR
            .Text = "E"
            .BackColor = LedColor_ERR_Off
            .AutoSize = False
            .BorderStyle = Border3DStyle.Sunken
            .BorderSides = CType(ToolStripStatusLabelBorderSides.All, ToolStripStatusLabelBorderSides)
            .Width = 17
            .Height = 17
        End With
        BarraDiStato.Items.Add(Led_ERR)   'aggiunge il controllo Led_ERR sulla barra di stato

        'PREPARA IL PULSANTE DEL CONTEGGIO ERRORI
        With ErrButton
            .Text = ErrorCount
            .Height = 17
            .AutoSize = False
            .Width = 68
        End With
        BarraDiStato.Items.Add(ErrButton)   'aggiunge il controllo ERRButton sulla barra di stato

        'PREPARA IL MESSAGGIO DI STATO DELLA FINESTRA DI RIEPILOGO
        With Status_Message
            .Text = ""
            .BackColor = Color.White
            .AutoSize = False
            .BorderStyle = Border3DStyle.Sunken
            .BorderSides = CType(ToolStripStatusLabelBorderSides.All, ToolStripStatusLabelBorderSides)
            .Height = 17
            .Spring = True   'allunga il campo al fianco fino a chiudere la fila
        End With
        BarraDiStato.Items.Add(Status_Message)   'aggiunge il controllo Status_Message sulla barra di stato

    End Sub

    ''' <summary>
    ''' Keys are the port number minus one, so the list sorts by number: COM2 (key 1) comes before
    ''' COM10 (key 9), which a text sort would reverse. The number is read from the fourth character
    ''' on, so a name must be "COM" followed only by digits or CInt throws. Two names with the same
    ''' number make Add throw.
    ''' </summary>
    Function ElencoPorteCOM() As SortedList
        Dim PortaCOM_Nr As Integer, PortaCOM_Tx As String
        Dim SortedList_NomiPorteCOM As New SortedList

        'Dimensiona la Sorted List alla dimensione delle porte COM disponibili per il computer
        SortedList_NomiPorteCOM.Capacity = My.Computer.Ports.SerialPortNames.Count

        'Raccoglie le porte COM presenti sul PC
        If SortedList_NomiPorteCOM.Capacity > 0 Then
            For Each PortaCOM_Tx In My.Computer.Ports.SerialPortNames
                ' Names without "COM" are left out of the list.
                If InStr(UCase(PortaCOM_Tx), "COM", CompareMethod.Text) > 0 Then
                    PortaCOM_Nr = CInt(Mid(PortaCOM_Tx, 4)) - 1
                    SortedList_NomiPorteCOM.Add(PortaCOM_Nr, PortaCOM_Tx)
                ElseIf PortaCOM_Tx.StartsWith("/dev/") Then
                    ' Mono names the ports by their device files; they follow the COM ports.
                    SortedList_NomiPorteCOM.Add(100000 + SortedList_NomiPorteCOM.Count, PortaCOM_Tx)
                End If
            Next
        End If

        'restituisce il riferimento alla Sorted List
        Return SortedList_NomiPorteCOM
    End Function

    ''' <summary>
    ''' Returns -1 when no port exists, and the caller then ends the program; otherwise it returns
    ''' 1. On success the lowest-numbered port becomes the selection and CommPort.
    ''' </summary>
    Private Function Prep_Combo_SelCom(ByRef DropButton As ToolStripDropDownButton) As Short
        Dim F_ComUscite As Boolean = False
        Dim SortedList_COM As SortedList
        'RITORNO NULL=0 == IMPOSSIBILE ESEGUIRE LE OPERAZIONI RICHIESTE ( INTERROMPERE L'APPLICAZIONE )
        Prep_Combo_SelCom = -1      'inizialize

        SortedList_COM = ElencoPorteCOM()
        If SortedList_COM.Count = 0 Then
            MsgBox("All Serial Ports in this System are unavailable or are nonexistent." & ControlChars.NewLine & "Correct the problem and try again.", MsgBoxStyle.Critical)
        Else
            Prep_Combo_SelCom = 1   'p.f.

            DropButton.DropDownItems.Clear()

            'Carica nel DropButton ( ComboSelect ) le porte COM presenti sul PC
            Dim objArray(SortedList_COM.Count - 1) As Object
            For Count As Integer = 0 To SortedList_COM.Count - 1
                DropButton.DropDownItems.Add(SortedList_COM.Values(Count))
            Next

            'Forza attivazione su un valore prestabilito anche se NON esistente ( il primo valore disponibile )
            DropButton.Text = DropButton.DropDownItems(0).Text

            'set della variabile globale PortaCOM
            CommPort = DropButton.Text

        End If
    End Function

    ''' <summary>
    ''' Same return rule as Prep_Combo_SelCom. The shown port is kept when it is still present;
    ''' otherwise the first port is selected.
    ''' </summary>
    Private Function Update_Combo_SelCom(ByRef DropButton As ToolStripDropDownButton) As Short
        Dim F_COMRefreshed As Boolean, SortedList_COM As SortedList
        'RITORNO NULL=0 == IMPOSSIBILE ESEGUIRE LE OPERAZIONI RICHIESTE ( INTERROMPERE L'APPLICAZIONE )
        SortedList_COM = ElencoPorteCOM()
        F_COMRefreshed = False
        Update_Combo_SelCom = -1
        If SortedList_COM.Count = 0 Then
            MsgBox("All Serial Ports in this System are unavailable or are nonexistent." & ControlChars.NewLine & "Correct the problem and try again.", MsgBoxStyle.Critical)
        Else
            Update_Combo_SelCom = 1   'p.f.

            'prospetto delle porte COM nel DropButton
            DropButton.DropDownItems.Clear()
            'Carica nei Controlli tutte la Porte COM disponibili ed esistenti
            For Count As Integer = 0 To SortedList_COM.Count - 1
                DropButton.DropDownItems.Add(SortedList_COM.Values(Count))
                If DropButton.Text = SortedList_COM.Values(Count) Then
                    'la vecchia Porta COM è stata ricaricata nella lista DropButton ( COM rilevata )
                    F_COMRefreshed = True
                End If
            Next

            If F_COMRefreshed = False Then
                'La COM impostata NON è disponibile
                'Forza attivazione su un valore prestabilito anche se NON esistente ( il primo valore disponibile )
                DropButton.Text = DropButton.DropDownItems(0).Text
                CommPort = DropButton.Text
            End If

        End If
    End Function

    ''' <summary>
    ''' Fixed list of rates; it always returns 1.
    ''' </summary>
    Private Function Prep_Combo_SelBitrate(ByRef DropButton As ToolStripDropDownButton) As Short
        Dim F_BitrateRefreshed As Boolean
        'RITORNO NULL=0 == IMPOSSIBILE ESEGUIRE LE OPERAZIONI RICHIESTE ( INTERROMPERE L'APPLICAZIONE )
        Prep_Combo_SelBitrate = -1      'inizialize
        F_BitrateRefreshed = False

        'prospetto delle velocità nel DropButton
        DropButton.DropDownItems.Clear()
        DropButton.Text = ""

        'prospetto delle velocità nel DropButton
        DropButton.DropDownItems.Add("9600")
        DropButton.DropDownItems.Add("19200")
        DropButton.DropDownItems.Add("38400")
        DropButton.DropDownItems.Add("57600")
        DropButton.DropDownItems.Add("115200")
        DropButton.DropDownItems.Add("230400")
        DropButton.DropDownItems.Add("460800")
        DropButton.DropDownItems.Add("921600")

        DropButton.Text = My.Settings.Bitrate       'default Bitrate
        Bitrate = DropButton.Text

        Prep_Combo_SelBitrate = 1   'p.f.
    End Function

#End Region

#Region "Struttura grafica e rifornimento Dati della finestra user"

    ''' <summary>
    ''' SerialPort raises this on a worker thread, not on the UI thread. It only appends to
    ''' Immagine_Finestra_RX and raises F_AvvenutaRX, and WriteAT_Command polls both from the UI
    ''' loop.
    ''' </summary>
    Sub _serialPort_DataReceived() Handles _serialPort.DataReceived
        Dim oByte() As Byte

        Dim totBytes As Integer = _serialPort.BytesToRead
        ReDim oByte(CInt(totBytes) - 1)

        _serialPort.Read(oByte, 0, totBytes)
        For Count As Integer = 0 To totBytes - 1
            ' Each byte becomes one character through Chr. 0x00 bytes are kept because DiscardNull
            ' is off.
            Immagine_Finestra_RX = Immagine_Finestra_RX & Chr(CInt((oByte(Count))))
        Next
        ' The flag is raised even when BytesToRead was 0 and nothing was appended.
        F_AvvenutaRX = True
    End Sub

    'Pulsante di cambio Accensione / Spegnimento PIN SIM
    Private Sub Button_PIN_OnOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_PIN_OnOff.Click
        sender.enabled = False
        F_Req_PIN1_OnOff = True
    End Sub

    'Pulsante di query per lo stato di Accensione / Spegnimento PIN SIM
    Private Sub Button_Query_PIN_Status_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Query_PIN_Status.Click
        sender.enabled = False
        F_Req_Query_PIN1 = True
    End Sub

    'Pulsante di richiesta di cambio codice PIN1
    Private Sub Button_PIN_Change_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_PIN_Change.Click
        sender.enabled = False
        F_Req_Change_PIN1 = True
    End Sub

    'Pulsante di richiesta di riporre le condizioni di Fabbrica GSM Modem
    Private Sub Button_FactoryConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_FactoryConfig.Click
        sender.enabled = False
        F_Req_Factory_Config = True
    End Sub

    'Pulsante di selezione del PhoneBook da scegliere fra varie Memorie
    Private Sub Button_SelPhoneBook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_SelPhoneBook.Click
        sender.enabled = False
        F_Req_Sel_Phonebook = True
    End Sub

    'Pulsante di richiesta lettura PhoneBook Corrente in Memoria
    Private Sub Button_ReadCurrentPhoneBook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_ReadCurrentPhoneBook.Click
        sender.enabled = False
        F_Req_Read_Phonebook = True
    End Sub

    ''' <summary>
    ''' Hides MainPanel until the SIM is unlocked and keeps the PIN buttons disabled until the first
    ''' PIN status is known.
    ''' </summary>
    Private Sub CreaControlliUser()
        MainPanel.Visible = False

        'PREPARAZIONE CONDIZIONI INIZIALI PRIMA DEL VIA AL PROGRAMMA
        'Preparazione Progress Bar di ricezione del Modulo GSM
        With ProgressBar_Level
            .Style = ProgressBarStyle.Continuous
            .BackColor = Color.LightGray
            .ForeColor = Color.LightGreen
            .Value = 0
        End With
        With ProgressBar_Quality
            .Style = ProgressBarStyle.Continuous
            .BackColor = Color.LightGray
            .ForeColor = Color.Red
            .Value = 0  'barra valore azzerata
        End With

        'DISABLITA I PULSANTI CHE DIPENDONO DALL'IDENTIFICAZIONE DELLO STATO DEL PIN
        Button_PIN_Change.Enabled = False
        Button_PIN_OnOff.Enabled = False
        Button_Query_PIN_Status.Enabled = False


        'AZZERAMENTO GRAFICO DELLE COMUNICAZIONI
        _serialPort = New SerialPort
        'determina il protocollo
        _serialPort.Parity = Parity.None
        ' The driver buffer holds 32768 bytes.
        _serialPort.ReadBufferSize = 32768 '$8000
        _serialPort.DataBits = 8
        _serialPort.StopBits = StopBits.One
        _serialPort.Handshake = Handshake.None
        If Type.GetType("Mono.Runtime") Is Nothing Then _serialPort.DiscardNull = False 'se attivato esclude dalla ricezione eventuali valori nulli 0x00
        ' With Handshake None, RTS and DTR stay asserted for as long as the port is open.
        _serialPort.RtsEnable = True
        _serialPort.DtrEnable = True

    End Sub

    Private Sub Resize_Controlli_Utente()
        'ALLOCAZIONE GRAFICA DELLE TABELLE DEL PANNELLO ORIZZONTALE
    End Sub

    Private Sub Disponi_Tutto_User()
        'DISPONE TUTTI I CONTROLLI PRIMA DI UNA ESECUZIONE COMPLETA DI SONDAGGIO
    End Sub

#End Region

    ''' <summary>
    ''' Opens the port with the saved settings, waits until the SIM is unlocked, then polls the
    ''' modem every 50 ms until STOP or an error. It always ends by calling Set_Disconnessione_User,
    ''' which waits for GO and calls this method again. Each reconnection therefore adds one nested
    ''' call, and the chain ends only when the form closes and End stops the process.
    ''' </summary>
    Private Sub Set_Connessione_User()
        Dim ValoreTimer, SignalLevel As Object

        'Pulizia grafica del Form contenitore dei controlli utente
        Status_Message.Text = ""
        Status_Message.BackColor = Color.White

        Try
            With _serialPort
                ' The port takes the values saved in My.Settings, not the CommPort and Bitrate
                ' fields. The selection handlers save at once, so a new choice is seen here. A
                ' non-numeric saved rate makes CInt throw, which ends the session with a message
                ' box.
                .BaudRate = CInt(My.Settings.Bitrate)

                ' PortName is applied only while the port is closed. The port list is disabled
                ' while connected (Connetti_Disconnetti), so the name cannot change under an open
                ' port.
                If .IsOpen = False Then
                    'Imposta le variabili interne del driver seriale con le configurazioni presenti sul pannello dei controlli
                    .PortName = My.Settings.PortaCOM
                    .Open()
                    MonoDataReceived.Start(_serialPort, AddressOf _serialPort_DataReceived)
                End If

                'PREIMPOSTAZIONE DELLE VARIABILI

                'IDENTIFICAZIONE DELLO STATO DEL PIN
                If CheckPIN() < 0 Then
                    'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                    GoTo Fine00  'esci
                End If

                'SOPPRESSIONE DEL TIMESTAMP SU SMS
                If DateAndTimeSuppress() < 0 Then
                    'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                    GoTo Fine00  'esci
                End If


                'ATTESA DELLO SBLOCCO DEL PIN SIM
                While F_Go_Stop = False
                    ' DoEvents lets a STOP click set F_Go_Stop while the loop waits for the SIM.
                    My.Application.DoEvents()

                    'Verifica dello Stato del PIN SIM
                    ValoreTimer = CheckPIN()
                    ' CheckPIN returns 0 both on an incomplete reply and right after a PIN was
                    ' entered, so the loop asks again and the next call sees READY and returns 1.
                    ' -1 ends the session.
                    If ValoreTimer > 0 Then
                        'PIN inserito con successo. Go a fare il loop del CSQ
                        Exit While
                    ElseIf ValoreTimer < 0 Then
                        F_Go_Stop = True
                        Exit While
                    End If
                    ' Esegue il ritardo sullo scheduling di controllo della potenza del segnale ricevuto dal modulo GSM
                    System.Threading.Thread.Sleep(50)
                End While

                'L'utente ha richiesto uno STOP ( leggibile dall'esterno )
                If F_Go_Stop Then
                    GoTo Fine00  'esci
                End If

                'Adeguamento grafico del Form contenitore
                Height = BarraComandi.Height + MainPanel.Height + BarraDiStato.Height + (Height - ClientSize.Height) + FormSkinner.Height

                'rende visibile il pannello dei controlli utente
                MainPanel.Visible = True   'Pannello operativo dei controlli utente

                'ABILITA L'ATTIVITA' SULLE BARRE GRAFICHE DELLE CONNESSIONI
                'QUERY STATO PIN
                'CORPO DEL PROGRAMMA DI TRASMISSIONE

                'IDENTIFICAZIONE DELLO STATO DEL PIN
                If ReadPIN1_Status() < 0 Then
                    'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                    GoTo Fine00  'esci
                End If

                'SOPPRESSIONE DEL TIMESTAMP SU SMS
                If DateAndTimeSuppress() < 0 Then
                    'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                    GoTo Fine00  'esci
                End If

                'CICLO DI SONDAGGIO ESECUTIVO
                While F_Go_Stop = False
                    ' Each pass sends AT, AT+CPIN?, AT+CSQ, AT+COPS? and AT+CREG? in this order,
                    ' then serves each pending user request at most once. The saved bitrate is
                    ' reapplied on every pass, so a rate chosen in the list takes effect on the
                    ' open port without reconnecting.
                    My.Application.DoEvents()

                    'Cambia il trasmettitore
                    .BaudRate = CInt(My.Settings.Bitrate)

                    'VERIFICA DELLO STATO DEL PIN SIM
                    If CheckPIN() < 0 Then
                        'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                        GoTo Fine00  'esci
                    End If

                    'RICHIESTA DEI DATI SULLA FUNZIONALITA' SIGNAL LEVEL
                    SignalLevel = SignalLevelAndQuality()
                    ' -1 from any query ends the session through Fine. 0 leaves Signal_Level and
                    ' Signal_Quality empty, so the bars keep their last values for this pass.
                    If SignalLevel < 0 Then
                        'Ha sfruttato una richiesta senza un riscontro possibile via seriale
                        GoTo Fine  'esci al di fuori del ciclo di polling
                    Else
                        'Report positivo ma ancora senza i dati operativi
                        If String.IsNullOrEmpty(Signal_Level) = False Then
                            ' Signal_Level is "-1" for 99 (not detectable) and for anything above
                            ' 31, so the bar keeps its last value. Values 0..31 fit the bar
                            ' Maximum of 31.
                            If CInt(Signal_Level) >= 0 Then
                                ProgressBar_Level.Value = CInt(Signal_Level)
                            End If
                        End If

                        ' The bit error code works the same way. 0..7 matches the bar Maximum of
                        ' 7, and a longer bar means more errors.
                        If String.IsNullOrEmpty(Signal_Quality) = False Then
                            If CInt(Signal_Quality) >= 0 Then
                                'Barra grafica
                                ProgressBar_Quality.Value = CInt(Signal_Quality)
                            End If
                        End If
                    End If

                    'RICHIESTA DEI DATI SULLA FUNZIONALITA' NETWORK OPERATOR
                    Dim Operatore As Object
                    Operatore = NetworkOperator()
                    If Operatore < 0 Then
                        'Ha sfruttato una richiesta senza un riscontro possibile via seriale
                        GoTo Fine  'esci al di fuori del ciclo di polling

                    Else
                        ' A reply without a quoted operator name leaves Nome_Operatore empty, so
                        ' the label is blanked.
                        Label_NomeOperatore.Text = Nome_Operatore
                    End If

                    'RICHIESTA DEI DATI SULLA FUNZIONALITA' NETWORK OPERATOR REGISTRATION CHECK
                    Dim NetwRegStatus As Object
                    ' A status outside "0".."5", such as a location field left as the last value,
                    ' matches no branch below and the label keeps its previous text.
                    NetwRegStatus = NetworkRegistration_Check()
                    If NetwRegStatus < 0 Then
                        'Ha sfruttato una richiesta senza un riscontro possibile via seriale
                        GoTo Fine  'esci al di fuori del ciclo di polling
                    End If

                    'COMPILAZIONE GRAFICA DELLO STATO DI REGISTRAZIONE
                    If String.IsNullOrEmpty(RegistrationStatus) Then
                        'n,stat and other optional parameters are sent on URC if <n>=2 is set, URC: +CREG: <stat>[,<lac>,<ci>]
                        Label_RegistrationStatus.Text = "- UNKNOWN -"
                    ElseIf RegistrationStatus = "0" Then
                        'Not registered, ME is not currently searching a new operator to register to.
                        Label_RegistrationStatus.Text = "NO"
                    ElseIf RegistrationStatus = "1" Then
                        'Registered, home network
                        Label_RegistrationStatus.Text = "OK (Local)"
                    ElseIf RegistrationStatus = "2" Then
                        'Not registered, but ME is currently searching a new operator to register to.
                        Label_RegistrationStatus.Text = "Searching..."
                    ElseIf RegistrationStatus = "3" Then
                        'Registration denied.
                        Label_RegistrationStatus.Text = "DENIED"
                    ElseIf RegistrationStatus = "4" Then
                        'This value may be returned in the response to the test command
                        'and in the unsolicited result code
                        Label_RegistrationStatus.Text = "- UNKNOWN -"
                    ElseIf RegistrationStatus = "5" Then
                        'Registered, roaming
                        Label_RegistrationStatus.Text = "OK (Roaming)"
                    End If

                    'RICHIESTA INFORMAZIONI PHONEBOOK
                    If String.IsNullOrEmpty(SelectedPhoneBook_Storage) Then
                        ' Queried only while no storage is known, so normally once per session.
                        ' The value 300 allows 301 attempts about 30 ms apart while the modem
                        ' keeps answering ERROR, and the polling loop is blocked for that whole
                        ' time.
                        If Read_CurrentInfoPhoneBook(300) < 0 Then
                            'Ha sfruttato una richiesta senza un riscontro possibile via seriale
                            GoTo Fine00  'esci
                        End If
                    End If

                    'Set Enable/Disable Locked Phone SIM
                    If F_Req_PIN1_OnOff = True Then
                        'richiesta dell'utente che non verrà applicata direttamente all'interno del ciclo di polling
                        ValoreTimer = OnOff_PIN1()
                        ' Each request flag is cleared after one try whatever the result, so a
                        ' failed request is not repeated. The function that served it re-enables
                        ' its button.
                        F_Req_PIN1_OnOff = False
                        If ValoreTimer < 0 Then
                            'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                            GoTo Fine  'esci al di fuori del ciclo di polling
                        End If
                    End If

                    'Richiesta di Query Status PIN1
                    If F_Req_Query_PIN1 = True Then
                        'richiesta dell'utente che non verrà applicata direttamente all'interno del ciclo di polling
                        ValoreTimer = ReadPIN1_Status()
                        ' OnOff_PIN1 above raises F_Req_Query_PIN1 on success, so its result is
                        ' reread in this same pass. The flag raised by Change_PIN1 below is served
                        ' on the next pass.
                        F_Req_Query_PIN1 = False
                        If ValoreTimer < 0 Then
                            'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                            GoTo Fine  'esci al di fuori del ciclo di polling
                        End If
                    End If

                    'Change PIN SIM via utente
                    If F_Req_Change_PIN1 = True Then
                        'Richiesta dell'utente che non verrà applicata direttamente all'interno del ciclo di polling
                        ValoreTimer = Change_PIN1()
                        F_Req_Change_PIN1 = False
                        If ValoreTimer < 0 Then
                            'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                            GoTo Fine  'esci al di fuori del ciclo di polling
                        End If
                    End If

                    'CARICAMENTO PARAMETRI CONDIZIONALI SULLA PULSANTIERA DI COMANDO DELLE OPZIONI
                    If Stato_del_PIN1 = "0" Then
                        ' The change button is enabled only while the lock is on. Any status other
                        ' than "0" or "1" disables both PIN buttons.
                        Button_PIN_Change.Enabled = False
                        Button_PIN_OnOff.Enabled = True
                        Label_PinStatus.Text = "OFF"
                    ElseIf Stato_del_PIN1 = "1" Then
                        Button_PIN_Change.Enabled = True
                        Button_PIN_OnOff.Enabled = True
                        Label_PinStatus.Text = "ON"
                    Else
                        Label_PinStatus.Text = "UNKNOWN"
                        Button_PIN_Change.Enabled = False
                        Button_PIN_OnOff.Enabled = False
                    End If

                    'FUNZIONI RICHIESTE DALLA PULSANTIERA DEL USER PANEL
                    If F_Req_Factory_Config = True Then
                        'Richiesta dell'utente che non verrà applicata direttamente all'interno del ciclo di polling
                        ValoreTimer = Factory_Config()
                        F_Req_Factory_Config = False
                        If ValoreTimer < 0 Then
                            'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                            GoTo Fine  'esci al di fuori del ciclo di polling
                        End If
                    End If

                    If F_Req_Sel_Phonebook = True Then
                        'Richiesta dell'utente che non verrà applicata direttamente all'interno del ciclo di polling
                        ValoreTimer = Sel_Phonebook()
                        F_Req_Sel_Phonebook = False
                        If ValoreTimer < 0 Then
                            'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                            GoTo Fine  'esci al di fuori del ciclo di polling
                        End If
                    End If

                    If F_Req_Read_Phonebook = True Then
                        'Richiesta dell'utente che non verrà applicata direttamente all'interno del ciclo di polling
                        ValoreTimer = Read_Phonebook()
                        F_Req_Read_Phonebook = False
                        If ValoreTimer < 0 Then
                            'ERRORE SULLA PORTA DI COMUNICAZIONE <STATUS_MESSAGE>
                            GoTo Fine  'esci al di fuori del ciclo di polling
                        End If
                    End If


                    If String.IsNullOrEmpty(SelectedPhoneBook_Storage) Then
                        Label_CurrentSelPhoneBook.Text = "UNKNOWN"
                    Else
                        Label_CurrentSelPhoneBook.Text = SelectedPhoneBook_Storage.Trim
                    End If

                    If String.IsNullOrEmpty(SelectedPhoneBook_Used) Then
                        Label_SelPhoneBook_Used.Text = "-"
                    Else
                        Label_SelPhoneBook_Used.Text = SelectedPhoneBook_Used.Trim
                    End If

                    If String.IsNullOrEmpty(SelectedPhoneBook_Total) Then
                        Label_SelPhoneBook_Total.Text = "-"
                    Else
                        Label_SelPhoneBook_Total.Text = SelectedPhoneBook_Total.Trim
                    End If

                    If String.IsNullOrEmpty(SelectedPhoneBook_WRange) Then
                        Label_SelPhoneBook_WRange.Text = "-"
                    Else
                        Label_SelPhoneBook_WRange.Text = SelectedPhoneBook_WRange.Trim
                    End If

                    If String.IsNullOrEmpty(SelectedPhoneBook_WLunNumero) Then
                        Label_SelPhoneBook_WLunNumero.Text = "-"
                    Else
                        Label_SelPhoneBook_WLunNumero.Text = SelectedPhoneBook_WLunNumero.Trim
                    End If

                    If String.IsNullOrEmpty(SelectedPhoneBook_WTesto) Then
                        Label_SelPhoneBook_WLunTesto.Text = "-"
                    Else
                        Label_SelPhoneBook_WLunTesto.Text = SelectedPhoneBook_WTesto.Trim
                    End If

                    If String.IsNullOrEmpty(SelectedPhoneBook_WTipi) Then
                        Label_SelPhoneBook_WTipi.Text = "-"
                    Else
                        Label_SelPhoneBook_WTipi.Text = SelectedPhoneBook_WTipi.Trim
                    End If

                    'richiesta di aggiornamento del FORM con la LETTURA del CURRENT PHONEBOOK

                    If RichTextBox_ReadPhoneBook.Text <> CurrentPhoneBook Then
                        ' The text box is written only when its text differs, so it is not redrawn
                        ' every 50 ms. This also replaces the "Analize..." progress text left by
                        ' Read_Phonebook.
                        RichTextBox_ReadPhoneBook.Text = CurrentPhoneBook
                        My.Application.DoEvents()
                    End If


                    ' Esegue il ritardo sullo scheduling di controllo della potenza del segnale ricevuto dal modulo GSM
                    System.Threading.Thread.Sleep(50)

                End While
            End With
            'MENU USCITA

Fine:
        Catch ex As Exception
            ' An exception anywhere in the session shows its message and then falls through to the
            ' same cleanup as a normal stop.
            MsgBox(ex.Message)
        End Try
' Fine and Fine00 both lead here; they differ only in whether the path passes the end of the Try.
Fine00:

        ' F_Go_Stop is cleared so the STOP click that ended this session is not also taken as the
        ' GO that restarts it in Set_Disconnessione_User.
        F_Go_Stop = False
        F_Richiesta_Connessione = False
        Connetti_Disconnetti()
        'riabilita il pulsante principale in entrambi i casi ( Connetti/Disconnetti )
        GO_STOP.Enabled = True

        'Chiudi la connessione dell'applicazione utente
        Set_Disconnessione_User()

    End Sub

    ''' <summary>
    ''' Closes the port and clears every shared modem value. It then blocks in a DoEvents loop until
    ''' GO is clicked, and starts the next session from inside this call.
    ''' </summary>
    Private Sub Set_Disconnessione_User()

        'CHIUSURA DI UNA CONNESSIONE SERIALE
        With _serialPort
            If .IsOpen Then .Close()    'chiude la porta se aperta
        End With

        'Azzera i controlli grafici delle tabelle di RX
        MainPanel.Visible = False   'pannello dei controlli utente

        'Azzera le variabili comuni al programma USER
        PIN = ""
        NEWPIN = ""
        ActivationPIN = ""
        TentativiPIN_Rimasti = ""
        Signal_Level = ""
        Signal_Quality = ""
        Nome_Operatore = ""
        ' Reset to "-1" rather than "", so on reconnection the PIN buttons stay disabled and the
        ' label shows UNKNOWN until ReadPIN1_Status answers.
        Stato_del_PIN1 = "-1"
        SelectedPhoneBook_Storage = ""
        SelectedPhoneBook_Used = ""
        SelectedPhoneBook_Total = ""
        SelectedPhoneBook_WRange = ""
        SelectedPhoneBook_WLunNumero = ""
        SelectedPhoneBook_WTipi = ""
        SelectedPhoneBook_WTesto = ""
        CurrentPhoneBook = ""
        RegistrationStatus = ""

        'ATTENDE LA NUOVA RICHIESTA DELL'UTENTE PRIMA DI RIATTIVARE IL SERVIZIO DI LETTURA
        While F_Go_Stop = False
            ' The Sleep keeps this wait from using a full core; DoEvents keeps the GO button
            ' working.
            My.Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        End While

        F_Go_Stop = False           'RESETTA IL FLAG
        F_Richiesta_Connessione = True
        Connetti_Disconnetti()
        GO_STOP.Enabled = True
        Set_Connessione_User()

    End Sub

    Private Sub User_Savesettings()
        My.Settings.Save()
    End Sub

    'PROCEDURE SPECIFICHE DI GESTIONE DELLA TABELLA GSM TRANSMITTER

    '' Passa un comando di richiesta al modulo GSM ( WriteAT_Command().
    '' Verifica se la richiesta è valida. In caso affermativo carica la variabile condivisa ( ModuloComune.PIN ) con il valore adatto ed effettua il ritorno di sessione. In caso di necessità di inserimento del PIN fa partire un form adeguato di richiesta di PIN.
    '' Valuta lo stato di PIN inserito ed aggiorna la variabile condivisa ( ModuloComune.ActivationPIN ). In caso di funzionalità negata verrà modificata anche la variabile ModuloComune.PIN = "" ( cancellate le impostazioni precedenti ).
    Private Function CheckPIN() As Integer
        ' Returns 1 when the SIM reports READY and -1 on a port or SIM error. It returns 0 when
        ' the port is closed, when the reply was empty, or after a PIN was entered, so the caller
        ' asks again. Replies are recognised by their echoed command, so the modem must echo
        ' commands. Without the echo every reply lands in the "not recognizable" branch.
        Dim ret_val As Integer
        Dim Comando, MyMessage, PinStatus As String
        ret_val = 0    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione
        MyMessage = ""
        PinStatus = ""
        Try
            If _serialPort.IsOpen = True Then
                'Sequenza di inizializzazione forzata

                'Verifica della connettività con la porta utilizzata
                Comando = "AT"
                MyMessage = WriteAT_Command(Comando)
                If MyMessage = "TIMEOUT ERROR" Then
                    Return -1
                End If

                'Controllo di SIM blocca da PIN
                Comando = "AT+CPIN?"
                MyMessage = WriteAT_Command(Comando)

                If String.IsNullOrEmpty(MyMessage) = True Then
                    'Attende la prima risposta senza stato di errore
                    GoTo Fine
                    'Ripeterà di nuovo la richiesta
                ElseIf MyMessage = "TIMEOUT ERROR" Then
                    Return -1
                ElseIf MyMessage.Contains("AT+CPIN?") Then
                    ' ERROR here counts as a SIM error: it turns the status bar salmon and
                    ' increments the error counter.
                    If MyMessage.Contains("ERROR") Then
                        'Modifica grafica della finestra di ricezione comandi che condizionano lo stato delle spie di TX e RX
                        Status_Message.Text = "SIM ERROR"
                        Status_Message.BackColor = Color.Salmon
                        'Incrementa il contatore d'errori
                        ErrorCount += 1UI
                        ErrButton.Text = ErrorCount
                        Return -1
                    Else
                        'Modifica grafica della finestra di ricezione comandi che condizionano lo stato delle spie di TX e RX
                        Status_Message.Text = ""
                        Status_Message.BackColor = Color.White

                        If MyMessage.Contains("READY") Then
                            'PIN PRONTO
                            'restituisce il valore buono ( il codice PIN è valido )
                            Return 1
                        ElseIf MyMessage.Contains("SIM PIN") Then
                            'Il cellulare richiede il codice PIN ( TERMINALE BLOCCATO )

                            'Salvo Variabili di Sistema per il PIN e decremento dei tentativi
                            ModuloComune.PIN = ""
                            ModuloComune.TentativiPIN_Rimasti = ""

                            'Richiesta dei Tentativi PIN rimasti 
                            Comando = "AT+SPIC"
                            MyMessage = WriteAT_Command(Comando)
                            If String.IsNullOrEmpty(MyMessage) = True Then
                                GoTo Fine
                            ElseIf MyMessage = "TIMEOUT ERROR" Then
                                Return -1
                            ElseIf MyMessage.Contains("OK") = False Then
                                GoTo Fine
                            End If

                            ' Takes the text after the first space up to the first comma. InStr is
                            ' 1-based, so its result used as a Substring index starts just after
                            ' the space. Example: "AT+SPIC" CR LF "+SPIC: 3,10,0,10" gives "3",
                            ' because the echoed command holds no space.
                            PinStatus = MyMessage.Substring(InStr(MyMessage, " "))
                            PinStatus = Mid(PinStatus, 1, InStr(PinStatus, ",") - 1)

                            ModuloComune.TentativiPIN_Rimasti = PinStatus

                            ' No PIN is sent when no tries remain.
                            If CInt(ModuloComune.TentativiPIN_Rimasti) = 0 Then
                                'SIM LOCKED
                                MsgBox("SIM LOCKED ERROR. Use a cell phone to unlock the card.", MsgBoxStyle.Critical)
                                Return -1
                            End If
                            Form_EnterPIN.Text = "PIN Required"
                            Form_EnterPIN.ShowDialog()
                            ModuloComune.TentativiPIN_Rimasti = ""
                            If Form_EnterPIN.DialogResult = Windows.Forms.DialogResult.Cancel Then
                                ModuloComune.PIN = ""
                                Return -1
                            ElseIf String.IsNullOrEmpty(ModuloComune.PIN) Then
                                Return -1
                            ElseIf Len(ModuloComune.PIN) <> 4 Then
                                MsgBox("Incomplete PIN. It will be ignored.")
                                ModuloComune.PIN = ""
                                Return -1
                            Else
                                'Tenta la risoluzione del PIN
                                Comando = "AT+CPIN=" & ModuloComune.PIN
                                MyMessage = WriteAT_Command(Comando)
                                If MyMessage.Contains("OK") = False Then
                                    If MyMessage = "TIMEOUT ERROR" Then
                                        ModuloComune.PIN = ""
                                        Return -1
                                    End If
                                    MsgBox("Entering PIN failed! Warning: there might be a lesser number of tries before blocking the SIM Card.", MsgBoxStyle.Critical)

                                    ' A refused PIN returns 0, so the waiting loop asks for the
                                    ' PIN again. Each refusal uses up one SIM try, and the next
                                    ' round rereads the remaining count.
                                    Return ret_val
                                End If

                                'Controllo che è diventato Ready e quindi attivo
                                Comando = "AT+CPIN?"
                                MyMessage = WriteAT_Command(Comando)
                                If MyMessage.Contains("READY") = False Then
                                    MsgBox("Entering PIN success but the system isn't ready.... Try again.", MsgBoxStyle.Critical)
                                    ModuloComune.PIN = ""
                                    Return ret_val
                                End If

                                MsgBox("PIN accepted.")
                                ' ActivationPIN holds the last PIN the SIM accepted.
                                ModuloComune.ActivationPIN = ModuloComune.PIN
                            End If

                        Else
                            'Errore grave al posto di SIM PIN
                            MsgBox("SIM ERROR. Use a cell phone to manage access to the SIM Card.", MsgBoxStyle.Critical)
                            ModuloComune.PIN = ""
                            Return -1
                        End If
                    End If
                Else
                    'Errore grave ( FORMATO non riconosciuto )
                    MsgBox("The messages from GSM Modem are not recognizable. Try to power cycle the modem GSM.", MsgBoxStyle.Critical)
                    ModuloComune.PIN = ""
                    Return -1
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ModuloComune.PIN = ""
            Return -1
        End Try
Fine:
        Return ret_val
    End Function

    ''' <summary>
    ''' Sends AT+CLTS=0. It returns 1 on any reply without ERROR, 0 on an empty reply, and -1 on
    ''' timeout or ERROR. "TIMEOUT ERROR" must be tested before the generic ERROR test, or a timeout
    ''' would show the command error box.
    ''' </summary>
    Private Function DateAndTimeSuppress() As Integer
        Dim ret_val As Integer, Comando, Risposta As String
        ret_val = 0    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        'Sequenza di azione finale
        Try
            If _serialPort.IsOpen = True Then
                'Inizializza le unità operative del Modulo GSM

                'Cancella la codifica del Timestamp mostrato nei messaggi
                Comando = "AT+CLTS=0"
                Risposta = WriteAT_Command(Comando)
                If String.IsNullOrEmpty(Risposta) Then
                    'azzera la richiesta al prossimo giro
                    GoTo Fine
                ElseIf Risposta = "TIMEOUT ERROR" Then
                    Return -1
                ElseIf Risposta.Contains("ERROR") Then
                    MsgBox("Local Timestamp suppression command error.", MsgBoxStyle.Critical)
                    Return -1
                End If

                'Restituisce il segnale OK ( finalmente collegato al GSM Modem e pronto per le operazioni di sondaggio segnali )
                Return 1
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        End Try
Fine:
        Return ret_val
    End Function

    'Verifica ciclica del livello della rete GSM e della sua affidabilità
    ' AT+CSQ
    '+CSQ: <rssi>,<ber>
    '
    'OK
    ' 
    '<rssi>:
    ' Received Signal Strength Indication from 0 to 31, and 99 for not known or not detectable.
    'Mapping of <rssi> to the Received Signal Strength in dBm (3GPPTS) 
    '<rssi> Value Received Signal Strength in dBm (per 3GPPTS) 
    '0 ≤ -113 
    '1 -111 
    '2 -109 
    '..j..(-2*j+111) 
    '30 -53 
    '31 ≥ -51 
    '99 not known or not detectable 
    'Planned mapping for future release (3GPPTS): 2 ≤ j ≤ 30
    '
    '<ber>:
    'Channel Bit Error Rate in percent 
    '0 <0.01% 
    '1 0.01% - 0.1% 
    '2 0.1% - 0.5% 
    '3 0.5% - 1.0% 
    '4 1.0% - 1.3% 
    '5 1.3% - 3.6% 
    '6 3.6 - 8% 
    '7 >8% 
    '99 not known or not detectable
    Private Function SignalLevelAndQuality() As Integer
        ' Parses "+CSQ: <rssi>,<ber>". Example: "+CSQ: 18,0" gives Signal_Level "18" and
        ' Signal_Quality "0". "+CSQ: 99,99" gives "-1" for both.
        Dim ret_val As Integer, Comando, Risposta As String
        ret_val = 0    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        'Sequenza di azione finale
        Try
            If _serialPort.IsOpen = True Then
                'Inizializza le unità operative del Modulo GSM
                Signal_Level = ""
                ' Both values are cleared first, so a reply without a +CSQ line leaves them empty
                ' and the caller skips the bars.
                Signal_Quality = ""

                Comando = "AT+CSQ"
                Risposta = WriteAT_Command(Comando)

                If String.IsNullOrEmpty(Risposta) Then
                    'azzera la richiesta al prossimo giro
                    GoTo Fine
                ElseIf Risposta = "TIMEOUT ERROR" Then
                    Return -1
                ElseIf Risposta.Contains("ERROR") Then
                    MsgBox("Modem Signal Quality command error.", MsgBoxStyle.Critical)
                    Return -1
                ElseIf Risposta.Contains("OK") Then
                    'contiene il risultato positivo della richiesta
                    Dim RisposteLines(), P_Risp, P_RisSplit As String
                    ' Lines are split on CR LF. The echo and OK lines are skipped by the
                    ' StartsWith test.
                    RisposteLines = Split(Risposta, vbCrLf)
                    For Count As Integer = 0 To RisposteLines.Count - 1
                        Risposta = RisposteLines(Count)
                        If RisposteLines(Count).StartsWith("+CSQ:") Then
                            P_Risp = Risposta.Substring(InStr(Risposta, " "))
                            ' Only the one character after the last comma is taken. A ber of 99
                            ' reads as "9", which is above 7 and becomes "-1"; codes 0..7 are
                            ' single digits.
                            P_RisSplit = Risposta.Substring(InStrRev(Risposta, ","), 1)
                            If String.IsNullOrEmpty(P_Risp) Then
                                Signal_Level = "-1"
                            Else
                                P_Risp = Mid(P_Risp, 1, InStr(P_Risp, ",") - 1).Trim
                                If CInt(P_Risp) > 31 Then
                                    'Richiesta ma valore non meaningfull
                                    Signal_Level = "-1"
                                Else
                                    Signal_Level = P_Risp
                                End If
                            End If

                            If CInt(P_Risp) > 31 Then
                                'Richiesta ma valore non meaningfull
                                Signal_Level = "-1"
                            Else
                                Signal_Level = P_Risp
                            End If

                            If String.IsNullOrEmpty(P_RisSplit) Then
                                Signal_Quality = "-1"
                            ElseIf CInt(P_RisSplit) > 7 Then
                                'Richiesta ma valore non meaningfull
                                Signal_Quality = "-1"
                            Else
                                Signal_Quality = P_RisSplit
                            End If

                            'Restituisce il segnale OK ( finalmente collegato al GSM Modem e pronto per le operazioni di sondaggio segnali )
                            Return 1
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        End Try
Fine:
        Return ret_val
    End Function

    ''' <summary>
    ''' The operator name is the text between the first and the last double quote of the +COPS line,
    ''' so a name containing commas is kept whole. The comma split only detects that a quoted field
    ''' exists. Example: +COPS: 0,0,"ABC" gives ABC. A line like "+COPS: 0" with no name returns 0
    ''' with Nome_Operatore empty.
    ''' </summary>
    Private Function NetworkOperator() As Integer
        Dim ret_val As Integer, Comando, Risposta As String
        ret_val = 0    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        'Sequenza di azione finale
        Try
            If _serialPort.IsOpen = True Then
                'Inizializza le unità operative del Modulo GSM
                Nome_Operatore = ""

                Comando = "AT+COPS?"
                Risposta = WriteAT_Command(Comando)

                If String.IsNullOrEmpty(Risposta) Then
                    'azzera la richiesta al prossimo giro
                    GoTo Fine
                ElseIf Risposta = "TIMEOUT ERROR" Then
                    Return -1
                ElseIf Risposta.Contains("ERROR") Then
                    MsgBox("Modem Network Operator command error.", MsgBoxStyle.Critical)
                    Return -1
                ElseIf Risposta.Contains("OK") Then
                    'contiene il risultato positivo della richiesta
                    Dim RisposteLines(), P_Risp, P_RisSplit(), P_Risultato As String
                    RisposteLines = Split(Risposta, vbCrLf)
                    For Count As Integer = 0 To RisposteLines.Count - 1
                        Risposta = RisposteLines(Count)
                        If RisposteLines(Count).StartsWith("+COPS:") Then
                            P_RisSplit = Split(RisposteLines(Count), ",")
                            For Compo As Integer = 0 To P_RisSplit.Count - 1
                                If P_RisSplit(Compo).Contains("""") Then
                                    'Sono in presenza di un campo con il nome dell'Operatore
                                    P_Risp = Risposta.Substring(InStr(Risposta, """"))
                                    If String.IsNullOrEmpty(P_Risp) = False Then
                                        P_Risultato = Mid(P_Risp, 1, InStrRev(P_Risp, """") - 1).Trim
                                        'Carica il valore trovato sulla variabile condivisa ( MODULO COMUNE )
                                        Nome_Operatore = P_Risultato
                                    End If
                                    'Restituisce il segnale OK ( finalmente informato del Network Operator )
                                    Return 1
                                End If
                            Next
                        End If
                    Next
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        End Try
Fine:
        Return ret_val
    End Function

    'n: presence of <lac> and <ci> fields in network registration unsolicited result code ( AT+CREG=<n> ) and for the Location Area Code (<lac>), Cell ID (<ci>) and Access Technology (<AcT>) indications in responses of AT+CREG?, AT+CGREG? and AT+CGREG=2.
    '<n>:
    'Sets/shows the +CREG: result code presentation status 0 (default value and factory-programmed value)
    '1 Disable network registration unsolicited result code
    'Enable network registration unsolicited result code.
    '1 +CREG: <stat> if there is any change of the network cell
    '2 +CREG: <n>,<stat>[,<lac>,<ci>] when there is a change in the network cell.
    'Query +CREG causes result code +CREG: <n>,<stat> 
    '<stat>:
    '0 Not registered, ME is not currently searching a new operator to register to
    '1 Registered, home network
    '2 Not registered, but ME is currently searching a new operator to register to
    '3 Registration denied
    '4 Unknown
    '5 Registered, roaming
    Private Function NetworkRegistration_Check() As Integer
        Dim ret_val As Integer, Comando, Risposta As String
        ret_val = 0    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        'Sequenza di azione finale
        Try
            If _serialPort.IsOpen = True Then
                'Inizializza le unità operative del Modulo GSM
                RegistrationStatus = ""

                Comando = "AT+CREG?"
                Risposta = WriteAT_Command(Comando)

                If String.IsNullOrEmpty(Risposta) Then
                    'azzera la richiesta al prossimo giro
                    GoTo Fine
                ElseIf Risposta = "TIMEOUT ERROR" Then
                    Return -1
                ElseIf Risposta.Contains("ERROR") Then
                    MsgBox("Modem Registration Network command error.", MsgBoxStyle.Critical)
                    Return -1
                ElseIf Risposta.Contains("OK") Then
                    'contiene il risultato positivo della richiesta
                    Dim RisposteLines(), P_RisSplit() As String
                    RisposteLines = Split(Risposta, vbCrLf)
                    For Count As Integer = 0 To RisposteLines.Count - 1
                        Risposta = RisposteLines(Count)
                        If RisposteLines(Count).StartsWith("+CREG:") Then
                            P_RisSplit = Split(RisposteLines(Count), ",")
                            ' The status is taken as the last comma field: "+CREG: 0,1" gives "1".
                            ' When location fields follow the status, the last field is not the
                            ' status.
                            RegistrationStatus = P_RisSplit(P_RisSplit.Count - 1).Trim
                            'Restituisce il segnale OK ( finalmente informato del Registration Status )
                            Return 1
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        End Try
Fine:
        Return ret_val
    End Function

    ''' <summary>
    ''' Unlike the other queries, 0 here is a result (lock off), not "no answer". It returns 1 for
    ''' lock on, 0 for lock off, and -1 for everything else, including an empty or incomplete reply,
    ''' which makes the polling loop end the session. Stato_del_PIN1 is written only when the reply
    ''' holds OK.
    ''' </summary>
    Private Function ReadPIN1_Status() As Integer
        Dim ret_val As Integer, Comando, Risposta As String
        ret_val = -1    '0 Disattivo, 1 Attivo, -1 ERRORE sulla porta di comunicazione

        'La variabile di stato è già attiva ( operazione in corso ?? )
        Button_Query_PIN_Status.Enabled = False

        'Sequenza di azione finale
        Try
            If _serialPort.IsOpen = True Then
                'Inizializza le unità operative del Modulo GSM
                Stato_del_PIN1 = "-1"

                Comando = "AT+CLCK=""SC"",2"
                Risposta = WriteAT_Command(Comando)
                If String.IsNullOrEmpty(Risposta) Then
                    'azzera la richiesta al prossimo giro
                    GoTo Fine
                ElseIf Risposta = "TIMEOUT ERROR" Then
                    ret_val = -1
                    GoTo Fine
                ElseIf Risposta.Contains("ERROR") Then
                    MsgBox("Locked Query Status of PIN1 command error.", MsgBoxStyle.Critical)
                    ret_val = -1
                    GoTo Fine
                ElseIf Risposta.Contains("OK") Then
                    'contiene il risultato positivo della richiesta
                    Dim RisposteLines(), P_Risp As String
                    RisposteLines = Split(Risposta, vbCrLf)
                    For Count As Integer = 0 To RisposteLines.Count - 1
                        Risposta = RisposteLines(Count)
                        If RisposteLines(Count).StartsWith("+CLCK:") Then
                            'PIN presente.

                            P_Risp = Risposta.Substring(InStr(Risposta, " "))
                            If String.IsNullOrEmpty(P_Risp) Then
                                ret_val = CInt("-1")
                            Else
                                ' Example "+CLCK: 1": the text after the first space is "1". It
                                ' holds no further space, so InStr gives 0 and Mid starts at the
                                ' first character. Only that one character counts, so "+CLCK: 1,7"
                                ' also gives "1".
                                P_Risp = Mid(P_Risp, InStr(P_Risp, " ") + 1, 1).Trim
                                If P_Risp = "0" Or P_Risp = "1" Then
                                    ret_val = CInt(P_Risp)
                                Else
                                    ret_val = CInt("-1")
                                End If
                                Exit For
                            End If
                        End If
                    Next
                    Stato_del_PIN1 = CStr(ret_val)

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ret_val = -1
        End Try
Fine:
        ' The query button is re-enabled on every path, including errors.
        Button_Query_PIN_Status.Enabled = True
        Button_Query_PIN_Status.Select()
        Return ret_val
    End Function

    ''' <summary>
    ''' Toggles the SIM lock. State "0" sends AT+CLCK="SC",1,"&lt;PIN&gt;" and state "1" sends the
    ''' same with 0. It returns 1 on OK and 0 on cancel. An unknown state, a missing or wrong-length
    ''' PIN, ERROR or no reply return -1, which the polling loop treats as a port error and ends the
    ''' session.
    ''' </summary>
    Private Function OnOff_PIN1() As Integer
        Dim ret_val As Integer, Comando, CheckPIN_On_or_Off, Risposta As String
        ret_val = -1    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        'La variabile di stato è già attiva ( operazione in corso )
        Button_PIN_OnOff.Enabled = False

        If Stato_del_PIN1 <> "0" And Stato_del_PIN1 <> "1" Then
            'Stato del PIN sconosciuto: nessuna operazione
        Else
            'Sequenza di azione finale
            Try
                ' The PIN dialog opens before the port check. ModuloComune.PIN is read as it
                ' stands after the dialog closes.
                Form_EnterPIN.Text = "PIN Required"
                Form_EnterPIN.ShowDialog()
                If Form_EnterPIN.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    ret_val = 0
                    GoTo Fine
                End If

                If _serialPort.IsOpen = True Then
                    If String.IsNullOrEmpty(ModuloComune.PIN) Then GoTo Fine
                    If Len(ModuloComune.PIN) <> 4 Then
                        MsgBox("Incomplete PIN. It will be ignored.")
                        GoTo Fine
                    End If

                    'Inserimento del Valore PIN
                    If Stato_del_PIN1 = "0" Then
                        CheckPIN_On_or_Off = "1"
                    Else
                        CheckPIN_On_or_Off = "0"
                    End If

                    Comando = "AT+CLCK=""SC""," & CheckPIN_On_or_Off & ",""" & ModuloComune.PIN & """"
                    Risposta = WriteAT_Command(Comando)
                    If String.IsNullOrEmpty(Risposta) Then
                        'azzera la richiesta al prossimo giro
                        GoTo Fine
                    ElseIf Risposta.Contains("ERROR") Then
                        If CheckPIN_On_or_Off = "0" Then
                            MsgBox("Modem PIN1 Off command error.", MsgBoxStyle.Critical)
                        Else
                            MsgBox("Modem PIN1 On command error.", MsgBoxStyle.Critical)
                        End If
                        GoTo Fine
                    ElseIf Risposta.Contains("OK") Then
                        'comando accettato. Aggiornamento grafico del LED con il valore letto                
                        F_Req_Query_PIN1 = True
                        ret_val = 1
                        If CheckPIN_On_or_Off = "0" Then
                            MsgBox("PIN1 is now OFF." & vbNewLine & "*** Remember your PIN if you want to activate it later !!! ***" & vbNewLine)
                            ' Turning the lock off clears the stored PINs. Turning it on records
                            ' the PIN just used as ActivationPIN.
                            ModuloComune.PIN = ""
                            ModuloComune.ActivationPIN = ""
                        Else
                            MsgBox("PIN1 is now ON.")
                            ModuloComune.ActivationPIN = ModuloComune.PIN
                        End If
                        GoTo Fine
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
                ret_val = -1
            End Try
        End If
Fine:
        Button_PIN_OnOff.Enabled = True
        Button_PIN_OnOff.Select()
        Return ret_val
    End Function

    ''' <summary>
    ''' Sends AT+CPWD="SC","&lt;old&gt;","&lt;new&gt;"; both PINs must be exactly 4 characters.
    ''' "TIMEOUT ERROR" contains ERROR, so a timeout shows the change error together with the
    ''' warning to check both PINs.
    ''' </summary>
    Private Function Change_PIN1() As Integer
        Dim ret_val As Integer, Comando, Risposta As String
        ret_val = -1    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        'Sequenza di azione finale
        Try
            Form_EnterPIN.Text = "PIN Change"
            Form_EnterPIN.ShowDialog()
            If Form_EnterPIN.DialogResult = Windows.Forms.DialogResult.Cancel Then
                ret_val = 0
                GoTo Fine
            End If

            If _serialPort.IsOpen = True Then
                'A video gli estremi del PIN sono già stati inseriti
                If String.IsNullOrEmpty(ModuloComune.PIN) Or String.IsNullOrEmpty(ModuloComune.NEWPIN) Then GoTo Fine
                If Len(ModuloComune.PIN) <> 4 Then
                    MsgBox("Incomplete PIN. Action canceled.")
                    GoTo Fine
                End If
                If Len(ModuloComune.NEWPIN) <> 4 Then
                    MsgBox("Incomplete New PIN. Action canceled.")
                    GoTo Fine
                End If

                Comando = "AT+CPWD=""SC"",""" & ModuloComune.PIN & """,""" & ModuloComune.NEWPIN & """"
                Risposta = WriteAT_Command(Comando)
                If String.IsNullOrEmpty(Risposta) Then
                    MsgBox("The modem has not responded." & vbNewLine & "*** PLEASE IMMEDIATELY CHECK OLDPIN AND/OR NEWPIN FOR CHANGES ***" & vbNewLine, MsgBoxStyle.Exclamation)
                    GoTo Fine
                ElseIf Risposta.Contains("ERROR") Then
                    MsgBox("Modem PIN1 change command error." & vbNewLine & "*** PLEASE IMMEDIATELY CHECK OLDPIN AND/OR NEWPIN FOR CHANGES ***" & vbNewLine, MsgBoxStyle.Critical)
                    GoTo Fine
                ElseIf Risposta.Contains("OK") Then
                    'comando accettato. Rilettura del valore PIN impostato                
                    F_Req_Query_PIN1 = True
                    ret_val = 1
                    ' On OK the new PIN becomes both PIN and ActivationPIN, and NEWPIN is cleared.
                    ModuloComune.PIN = ModuloComune.NEWPIN
                    ModuloComune.ActivationPIN = ModuloComune.PIN
                    ModuloComune.NEWPIN = ""
                    MsgBox("PIN1 is now changed in NEWPIN1." & vbNewLine & "*** Remember your new PIN and try it as soon as possible !!! ***" & vbNewLine)
                    GoTo Fine
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ret_val = -1
        End Try
Fine:
        Button_PIN_Change.Enabled = True
        Button_PIN_Change.Select()
        Return ret_val
    End Function

    Private Function Factory_Config() As Integer
        Dim ret_val As Integer, Comando, Risposta As String
        ret_val = -1    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        'La variabile di stato è già attiva ( operazione in corso )
        Button_FactoryConfig.Enabled = False

        'Sequenza di azione finale
        Try
            If _serialPort.IsOpen = True Then
                'Inizializza le unità operative del Modulo GSM 
                Comando = "AT&F0"
                ' "TIMEOUT ERROR" is tested before the generic ERROR test, so a timeout ends
                ' without the command error box.
                Risposta = WriteAT_Command(Comando)
                If String.IsNullOrEmpty(Risposta) Then
                    MsgBox("The modem has not responded.", MsgBoxStyle.Exclamation)
                    GoTo Fine

                ElseIf Risposta = "TIMEOUT ERROR" Then
                    GoTo Fine

                ElseIf Risposta.Contains("ERROR") Then
                    MsgBox("Modem Factory Defined Configuration command error.", MsgBoxStyle.Critical)
                    GoTo Fine

                ElseIf Risposta.Contains("OK") Then
                    'comando trasmesso correttamente
                    MsgBox("Factory Defined Configuration command executed")
                    ret_val = 1
                    GoTo Fine
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ret_val = -1
        End Try
Fine:
        Button_FactoryConfig.Enabled = True
        Button_FactoryConfig.Select()
        Return ret_val
    End Function

    'Estrae i dati riguardanti la "Memoria Media" attualmente in utilizzo
    'viene effettuata la lettura formato comandi USATI / SUPPORTATI ( Testo, Numeri, Tipi )
    'se non ci saranno Risposte per NumTentativi verranno ignorate le richieste
    Private Function Read_CurrentInfoPhoneBook(NumTentativi As Integer) As Integer
        ' Reads AT+CPBS? and then the write format of the selected storage. It retries up to
        ' NumTentativi + 1 times, 30 ms apart, while the reply holds ERROR. Example: 20 gives 21
        ' tries. "TIMEOUT ERROR" holds ERROR too, so timeouts are retried as well.
        Dim ret_val As Integer, Comando, Risposta As String
        Dim NumTentativiCorrenti As Integer
        ret_val = -1    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        'Sequenza di azione finale
        Try
            If _serialPort.IsOpen = True Then
                'Richiede la memoria selezionata
                SelectedPhoneBook_Storage = ""
                SelectedPhoneBook_Total = ""
                SelectedPhoneBook_Used = ""

                Risposta = ""

                For NumTentativiCorrenti = 0 To NumTentativi
                    My.Application.DoEvents()
                    Comando = "AT+CPBS?"
                    Risposta = WriteAT_Command(Comando)
                    ' An empty reply means the port is closed and returns -1 without retrying.
                    If String.IsNullOrEmpty(Risposta) Then
                        'azzera la richiesta al prossimo giro
                        GoTo Fine
                    ElseIf Risposta.Contains("ERROR") = False Then
                        Exit For
                    End If
                    System.Threading.Thread.Sleep(30)
                Next

                If Risposta = "TIMEOUT ERROR" Then
                    GoTo Fine
                ElseIf Risposta.Contains("ERROR") Then
                    MsgBox("Modem Query Current Info Phonebook command error.", MsgBoxStyle.Critical)
                    GoTo Fine
                ElseIf Risposta.Contains("OK") Then
                    'contiene il risultato positivo della richiesta
                    Dim RisposteLines(), P_Risp, P_RisSplit(), P_Risultato As String
                    RisposteLines = Split(Risposta, vbCrLf)
                    For Count As Integer = 0 To RisposteLines.Count - 1
                        Risposta = RisposteLines(Count)
                        If RisposteLines(Count).StartsWith("+CPBS:") Then

                            P_Risp = Risposta.Substring(InStr(Risposta, """"))

                            ' Example +CPBS: "SM",12,250. The text after the first quote is
                            ' SM",12,250, and its first two characters give storage "SM". After
                            ' the first comma, "12,250" splits into Used "12" and Total "250".
                            ' Storage names are taken as exactly two characters.
                            P_Risultato = Mid(P_Risp, 1, 2)
                            SelectedPhoneBook_Storage = P_Risultato

                            P_Risp = P_Risp.Substring(InStr(P_Risp, ","))
                            P_RisSplit = Split(P_Risp, ",")

                            SelectedPhoneBook_Used = P_RisSplit(0).Trim
                            SelectedPhoneBook_Total = P_RisSplit(1).Trim

                            'PhoneBook Format
                            If WriteFormat_PhoneBook() < 0 Then GoTo Fine
                            ' 1 is set only when the format query also succeeded. A failed format
                            ' query returns -1 even though the storage counts were already filled.
                            ret_val = 1
                        End If
                    Next
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        End Try
Fine:
        Return ret_val
    End Function

    ''' <summary>
    ''' Parses "+CPBW: (1-250),40,(129,145,161),14" into four fields. This example gives WRange
    ''' "1-250", WLunNumero "40 ", WTipi "129 145 161" and WTesto "14"; trailing spaces are trimmed
    ''' on display.
    ''' </summary>
    Private Function WriteFormat_PhoneBook() As Integer
        Dim ret_val As Integer, Comando, Risposta As String
        ret_val = -1    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        SelectedPhoneBook_WRange = ""
        SelectedPhoneBook_WLunNumero = ""
        SelectedPhoneBook_WTipi = ""
        SelectedPhoneBook_WTesto = ""

        'Sequenza di azione finale
        Try
            'parse della risposta ed estrazione dei campi
            Comando = "AT+CPBW=?"
            Risposta = WriteAT_Command(Comando)
            If String.IsNullOrEmpty(Risposta) Then
                'azzera la richiesta al prossimo giro
                GoTo Fine
            ElseIf Risposta = "TIMEOUT ERROR" Then
                GoTo Fine
            ElseIf Risposta.Contains("ERROR") Then
                MsgBox("Modem <" & Comando & "> command error.", MsgBoxStyle.Critical)
                GoTo Fine
            ElseIf Risposta.Contains("OK") Then
                'contiene il risultato positivo della richiesta
                Dim RisposteLines(), P_Risp, P_Char As String
                Dim Counter, CounterRisposta As Integer
                RisposteLines = Split(Risposta, vbCrLf)
                For Count As Integer = 0 To RisposteLines.Count - 1
                    Risposta = RisposteLines(Count)
                    If RisposteLines(Count).StartsWith("+CPBW:") Then
                        P_Risp = Risposta.Substring(InStr(Risposta, " "))
                        Dim P_RisSplit(3) As String

                        'Scorretura di ogni singolo carattere della stringa di ricezione e attribuzione logica del contenuto
                        Counter = -1
                        ' Counter stays -1 until the first "(", so text before it, or a fifth
                        ' group, indexes outside 0..3 and throws. The Catch turns that into -1.
                        For CounterRisposta = 1 To Len(P_Risp)
                            P_Char = Mid(P_Risp, CounterRisposta, 1)
                            Select Case P_Char
                                Case "("
                                    'Nuova partizione logica
                                    Counter += 1
                                ' ")" moves to the next field and skips the character after it,
                                ' which is taken to be the separating comma, so that comma does
                                ' not become a space.
                                Case ")"
                                    'P.L. precedente chiusa. Effettua STEP avanti di 2. per negare l'effetto successivo  (","
                                    Counter += 1
                                    CounterRisposta += 1
                                ' Commas become spaces. A new field starts only at "(" or after
                                ' ")", so two bare values in a row share one field.
                                Case ","
                                    'elemento Array ( partizione logica )
                                    P_RisSplit(Counter) += " "
                                Case Else
                                    'carattere normale
                                    P_RisSplit(Counter) += P_Char
                            End Select
                        Next

                        SelectedPhoneBook_WRange = P_RisSplit(0)
                        SelectedPhoneBook_WLunNumero = P_RisSplit(1)
                        SelectedPhoneBook_WTipi = P_RisSplit(2)
                        SelectedPhoneBook_WTesto = P_RisSplit(3)
                        ret_val = 1
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return -1
        End Try
Fine:
        Return ret_val

    End Function

    ''' <summary>
    ''' Refreshes the storage values before the dialog opens. It then sends AT+CPBS with
    ''' SelectedPhoneBook_Storage as it stands after the dialog closes, and rereads the storage on
    ''' OK.
    ''' </summary>
    Private Function Sel_Phonebook() As Integer
        Dim ret_val As Integer, Comando, Risposta As String
        ret_val = -1    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        'La variabile di stato è già attiva ( operazione in corso )
        Button_SelPhoneBook.Enabled = False

        'Sequenza di azione finale
        Try
            If _serialPort.IsOpen = True Then
                'dati inizializzati. Mostra il Form di selezione
                If Read_CurrentInfoPhoneBook(20) < 0 Then GoTo Fine

                Dialog_SelPhoneBook.ShowDialog()
                If Dialog_SelPhoneBook.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    ret_val = 0
                    GoTo Fine
                End If

                'Esegue il comando di attivazione del cambio della MEMORIA RIFERIMENTO
                Comando = "AT+CPBS=""" & SelectedPhoneBook_Storage & """"
                Risposta = WriteAT_Command(Comando)
                If String.IsNullOrEmpty(Risposta) Then
                    MsgBox("The modem has not responded.", MsgBoxStyle.Exclamation)
                    GoTo Fine
                ElseIf Risposta = "TIMEOUT ERROR" Then
                    GoTo Fine
                ElseIf Risposta.Contains("ERROR") Then
                    MsgBox("Modem Selection PhoneBook Storage command error.", MsgBoxStyle.Critical)
                    GoTo Fine
                ElseIf Risposta.Contains("OK") Then
                    'accettazione della variazione effettuata. Rilettura della memoria attiva
                    If Read_CurrentInfoPhoneBook(20) > 0 Then
                        ' CurrentPhoneBook is cleared only when the reread succeeds, so the
                        ' listing of the old storage disappears from the text box on the next
                        ' pass.
                        CurrentPhoneBook = ""
                        ret_val = 1
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ret_val = -1
        End Try

Fine:
        Button_SelPhoneBook.Enabled = True
        Button_SelPhoneBook.Select()
        Return ret_val
    End Function

    ''' <summary>
    ''' Reads every slot from 1 to Total with one AT+CPBR each and keeps only the +CPBR lines, so
    ''' empty slots add nothing. With Total 250 that is 250 commands, each waiting for its own
    ''' reply.
    ''' </summary>
    Private Function Read_Phonebook() As Integer
        Dim ret_val As Integer, Comando, Risposta As String
        ret_val = -1    '0 NON EFFETTUATA, 1 OK, -1 ERRORE sulla porta di comunicazione

        'La variabile di stato è già attiva ( operazione in corso )
        Button_ReadCurrentPhoneBook.Enabled = False

        'Sequenza di azione finale
        Try
            If _serialPort.IsOpen Then
                'dati inizializzati. 
                If Read_CurrentInfoPhoneBook(20) < 0 Then GoTo Fine

                'resetta la variabile di Current Phonebook
                CurrentPhoneBook = ""
                'dati inizializzati. Verifica le voci in memoria della memoria selezionata
                If SelectedPhoneBook_Used = 0 Then
                    CurrentPhoneBook = "Empty."
                    ret_val = 1
                Else
                    'Legge ogni singola voce
                    For Phone As Integer = 1 To CInt(SelectedPhoneBook_Total)
                        'mostra la voce in analisi
                        RichTextBox_ReadPhoneBook.Text = "Analize..." & Phone

                        ' WriteAT_Command runs DoEvents while waiting, which lets the progress
                        ' text above repaint.
                        Comando = "AT+CPBR=" & Phone
                        Risposta = WriteAT_Command(Comando)
                        If String.IsNullOrEmpty(Risposta) Then
                            MsgBox("The modem has not responded.", MsgBoxStyle.Exclamation)
                            GoTo Fine
                        ElseIf Risposta = "TIMEOUT ERROR" Then
                            GoTo Fine
                        ElseIf Risposta.Contains("ERROR") Then
                            MsgBox("Reading PhoneBook error(s).", MsgBoxStyle.Critical)
                            ' An ERROR on one slot stops the scan but returns 1, so the session
                            ' stays open and the entries read so far are kept.
                            ret_val = 1
                            GoTo Fine
                        ElseIf Risposta.Contains("OK") Then
                            'contiene il risultato positivo della richiesta
                            Dim RisposteLines() As String
                            RisposteLines = Split(Risposta, vbCrLf)
                            For Count As Integer = 0 To RisposteLines.Count - 1
                                Risposta = RisposteLines(Count)
                                If RisposteLines(Count).StartsWith("+CPBR:") Then
                                    CurrentPhoneBook = CurrentPhoneBook & RisposteLines(Count) & vbNewLine
                                End If
                            Next
                        End If
                    Next
                    ret_val = 1
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ret_val = -1
        End Try
Fine:
        Button_ReadCurrentPhoneBook.Enabled = True
        Button_ReadCurrentPhoneBook.Select()
        Return ret_val
    End Function

    ''' <summary>
    ''' Sends one AT command followed by CR LF and waits for the reply. It returns "" when the port
    ''' is closed. It returns "TIMEOUT ERROR" when not one byte arrived within WrTimeout. Otherwise
    ''' it returns the received text, echoed command included. A reply that stops without a final OK
    ''' or ERROR line comes back as "TRONCATA" if nothing more arrives during WrCharDelay, and
    ''' callers match that against neither "OK" nor "ERROR". Callers tell these cases apart only by
    ''' these exact strings, so changing one here means changing every caller.
    ''' </summary>
    Private Function WriteAT_Command(Comando As String) As String
        'Esegue la scrittura seriale del comando AT in ingresso sulla porta seriale attiva
        'solo durante la connessione della Form attiva
        Dim Risposta As String = ""
        Dim F_Ricevuto As Boolean, Counter As Integer, RispostaOld, IntervalloRicez As String

        If _serialPort.IsOpen Then
            Status_Message.Text = "...WAIT..."
            Status_Message.BackColor = Color.Yellow
            ' The receive image is cleared before writing, so the reply holds only bytes that
            ' arrive from now on. Bytes of an earlier command that arrive late end up mixed into
            ' this reply.
            Immagine_Finestra_RX = ""

            Led_TX.BackColor = LedColor_TX_On                'illumina la spia della trasmissione
            ' The LED goes off on the first tick after 20 ms.
            Timer_Timeout_Led_TX.Interval = 20          'acquisisce i 20 millisecondi per mantenere acceso il led (ACCESO IN TX )
            Timer_Timeout_Led_TX.Start()                'accende la spia di trasmissione per 20 millisecondi 
            F_AvvenutaRX = False
            _serialPort.Write(Comando & vbNewLine)      'scrive la stringa nella porta seriale

            'imposta il timer in coda alla ricezione per attendere l'eventuale sopraggiungere del primo carattere in input 
            'RX sulla porta seriale
            tmWrChar.IntervalValue = My.Settings.WrTimeout
            tmWrChar.RestartTimer()
            ' Spins until the restarted timer reports not elapsed, so the wait below cannot end at
            ' once on a flag left over from the previous command.
            While tmWrChar.ElapsedFlag
                'attende che il riavvio del timer sia effettivo
            End While
            F_Ricevuto = False
            Counter = 0
            IntervalloRicez = ""
            RispostaOld = ""
            'attende lo SCADERE del timer oppure la ricezione di un intero messaggio da parte del modulo GSM
            While F_Ricevuto = False And tmWrChar.ElapsedFlag = False
                My.Application.DoEvents()
                If F_AvvenutaRX Then
                    'CARATTERE Ricevuto
                    Status_Message.Text = "Received"
                    Status_Message.BackColor = Color.LightGreen
                    My.Application.DoEvents()

                    ' Every time the receive image grows the timer restarts, so WrTimeout bounds
                    ' the silence between chunks and not the total length of a reply. A long reply
                    ' does not time out as long as bytes keep coming.
                    If IntervalloRicez <> Immagine_Finestra_RX Then
                        'Reimposta di nuovo il timer con la stessa misurazione iniziale
                        tmWrChar.RestartTimer()
                        IntervalloRicez = Immagine_Finestra_RX
                    End If
                    ' A reply counts as complete only when the buffer ends with CR LF and holds
                    ' "OK" or "ERROR" directly followed by CR LF. Example: "AT+CSQ" CR LF "+CSQ:
                    ' 18,0" CR LF CR LF "OK" CR LF stops here. A "+CME ERROR: 10" line does not
                    ' match, so such a reply ends by silence instead.
                    If IntervalloRicez.EndsWith(vbNewLine) And (IntervalloRicez.Contains("ERROR" & vbNewLine) Or IntervalloRicez.Contains("OK" & vbNewLine)) Then
                        'ha terminato di ricevere tutto il messaggio ( trova la conferma )
                        F_Ricevuto = True
                        Exit While
                    End If
                Else
                    Status_Message.Text = "...WAIT..."
                    Status_Message.BackColor = Color.Yellow
                    My.Application.DoEvents()
                End If
            End While

            ' TIMEOUT is reported only when nothing at all came back; a partial reply takes the
            ' other branch. Here and on a SIM error in CheckPIN are the only places the error
            ' counter grows.
            If tmWrChar.ElapsedFlag And Not F_AvvenutaRX Then
                'TIMEOUT SU RICEZIONE E MANCATO ARRIVO DI CARATTERI COME DA MESSAGGIO ATTUALE RICHIESTO
                Risposta = "TIMEOUT ERROR"
                Status_Message.Text = Risposta
                Status_Message.BackColor = Color.Salmon
                'Incrementra il contatore d'errori
                ErrorCount += 1UI
                ErrButton.Text = ErrorCount
            Else
                If F_AvvenutaRX Then
                    Led_RX.BackColor = LedColor_RX_On           'illumina la spia della ricezione
                    Timer_Timeout_Led_RX.Interval = 20          'acquisisce i 20 millisecondi per mantenere visibile il led (ACCESO IN RX )
                    Timer_Timeout_Led_RX.Start()                'accende la spia di ricezione per 20 millisecondi  
                    ' Cleared so the next command starts with no pending receive flag.
                    F_AvvenutaRX = False

                    If F_Ricevuto = False Then
                        'Reimposta il timer con il ritardo tra i caratteri
                        tmWrChar.IntervalValue = My.Settings.WrCharDelay
                        tmWrChar.RestartTimer()
                        ' Busy wait for WrCharDelay without DoEvents, so the window does not
                        ' repaint during this pause. The comparison below then decides whether the
                        ' reply is treated as cut short.
                        While tmWrChar.ElapsedFlag = False
                            'attende lo scadere del timer
                        End While
                        If IntervalloRicez = Immagine_Finestra_RX Then
                            'nessun carattere nuovo durante l'attesa: risposta considerata troncata
                            IntervalloRicez = "TRONCATA"
                        Else
                            'la ricezione è cambiata durante l'attesa: acquisisce l'ultima immagine ricevuta
                            IntervalloRicez = Immagine_Finestra_RX
                        End If
                    Else
                        'il Flag ferma la iterazione in quanto l'intero messaggio è già stato ricevuto
                        'ed è stato trovato il previsto corrispondente dei caratteri da aspettarsi CR/LF con messaggio OK o ERROR 
                    End If
                End If
                Risposta = IntervalloRicez
                Status_Message.Text = ""
                Status_Message.BackColor = Color.White
            End If
        End If
        Return Risposta
    End Function

    ''' <summary>
    ''' Examples: (255, 4) gives "00FF" and (4660, 2) gives "34". For -1, Hex of a Long gives
    ''' "FFFFFFFFFFFFFFFF", so (-1, 4) gives "FFFF".
    ''' </summary>
    Function Dec2Hex(MyInteger As Object, MyWidth As Object) As String
        'Conversione da DECIMALE ad HEX con larghezza fissa
        'MyWidth = larghezza della stringa ( se > Len(TX) la differenza viene messa a 0, se < le cifre più significative vengono scartate )
        Dim HystringAddress, RetStr As String, HystringWidth, HyInt As Long
        HystringWidth = CLng(MyWidth)            'riceve il widht della stringa Hx da produrre
        HyInt = CLng(MyInteger)
        HystringAddress = Hex(HyInt)                    'prima  conversione diretta e senza formattazione di address
        ' Only the lowest MyWidth digits are kept when the hex text is longer.
        If Len(HystringAddress) > HystringWidth Then
            'mantiene solo le cifre meno significative fino alla lunghezza del parametro in ingresso MyWidth
            Return Mid(HystringAddress, Len(HystringAddress) - (HystringWidth - 1), HystringWidth)
        End If

        'riempimento con zeri a sinistra fino alla lunghezza richiesta
        RetStr = HystringAddress
        While Len(RetStr) <> HystringWidth
            RetStr = "0" & RetStr
        End While
        Return RetStr
    End Function

End Class
