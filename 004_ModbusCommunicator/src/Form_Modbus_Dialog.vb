Imports System.Runtime.InteropServices
Imports Modbus_Communicator.Modulo_Comune

Partial Public Class Form_Modbus_Dialog
    ' ************************************************************************************************************************************************************************************************************************************************************************************
    ' *** Part 1 - Dichiarazioni
    ' ************************************************************************************************************************************************************************************************************************************************************************************
    Public BarraComandi As New ToolStrip        'Variabile che conterrà le strutture dei controlli della Toolbar disegnata in maniera manuale
    Public BarraDiStato As New StatusStrip      'Variabile che conterrà le strutture dei controlli della Statusbar disegnata in maniera manuale

    Public Led_TX As New ToolStripStatusLabel 'Dichiarazione della statusstrip label sulla statusbar
    Public Led_RX As New ToolStripStatusLabel 'Dichiarazione della statusstrip label sulla statusbar
    Public Led_ERR As New ToolStripStatusLabel 'Dichiarazione della statusstrip label sulla statusbar
    Public Status_Message As New ToolStripStatusLabel 'Dichiarazione della statusstrip label sulla statusbar

    Public WithEvents ErrButton As New ToolStripButton 'Dichiarazione della statusstrip label sulla statusbar
    Public ErrorCount As UInt32 = 0

    Private Const KLarghezzaPulsanti As Integer = 170
    Private Const KAltezzaPulsanti As Integer = 64

    Private WithEvents GO_STOP As New ToolStripButton 'Dichiarazione del pulsante GO-STOP sulla toolstrip
    Private WithEvents Combo_SelCOM As New ToolStripDropDownButton 'Dichiarazione della combolist in toolstrip
    Private WithEvents Combo_SelSpeedCOM As New ToolStripDropDownButton 'Dichiarazione della combolist in toolstrip

    ''' <summary>
    ''' F_Richiesta_Connessione is what the user asked for with GO or STOP. F_Device_Connesso
    ''' follows it, but ReadWrite_ChildForm also uses it to step through a write done without
    ''' polling.
    ''' </summary>
    Private F_Richiesta_Connessione As Boolean ' variabile flag da TRUE quando il device richiede di connettersi
    Private F_Device_Connesso As Boolean       ' variabile flag da TRUE quando il device è attualmente connesso


    Private F_Setup_Controls As Boolean = False ' variabile flag da TRUE quando i controlli del form sono stati disegnati
    Private CommPort As String      'Variabile per la memorizzazione della porta COM utilizzata per connettersi al modulo
    Private Bitrate As String       'Variabile per la memorizzazione del bitrate utilizzato per connettersi al modulo
    Private InterFrameDelay As String   'Variabile per la memorizzazione dell'interframe delay utilizzato per connettersi al modulo
    Private TimeOut As String       'Variabile per la memorizzazione del time-out

    Private PositionX As Integer    'Variabile per la memorizzazione della posizione in X della videata
    Private PositionY As Integer    'Variabile per la memorizzazione della posizione in Y della videata

    ''' <summary>
    ''' One request flag per command index, True while that request is pending. Each flag array
    ''' shares its index with its command and response arrays.
    ''' </summary>
    Private F_REQ_MDB_READ() As Boolean     'Flag di richiesta funzione MDB 03,04 in corso
    Private F_REQ_MDB_WRITE() As Boolean    'Flag di richiesta funzione MDB 06 in corso
    Private ModbusReadCommand() As Comando_Modbus
    Private ModbusWriteCommand() As Comando_Modbus
    Private ModbusRispostaRead() As BufferMDB_Rx
    Private ModbusRispostaWrite() As BufferMDB_Rx

    ''' <summary>
    ''' Port settings are strings copied into each command when it is armed, so changes apply to the
    ''' next armed request.
    ''' </summary>
    Public Property PortaCom() As String
        Get
            Return CommPort
        End Get
        Set(ByVal valore As String)
            CommPort = valore
        End Set
    End Property
    Public Property SpeedPortaCom() As String
        Get
            Return Bitrate
        End Get
        Set(ByVal valore As String)
            Bitrate = valore
        End Set
    End Property
    Public Property RitardoInterframe() As String
        Get
            Return InterFrameDelay
        End Get
        Set(ByVal valore As String)
            InterFrameDelay = valore
        End Set
    End Property
    Public Property CommTimeout() As String
        Get
            Return TimeOut
        End Get
        Set(ByVal valore As String)
            TimeOut = valore
        End Set
    End Property

    Public Property PosX() As Integer
        Get
            Return PositionX
        End Get
        Set(ByVal valore As Integer)
            PositionX = valore
        End Set
    End Property
    Public Property PosY() As Integer
        Get
            Return PositionY
        End Get
        Set(ByVal valore As Integer)
            PositionY = valore
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Array, but the setter accepts only a Boolean() array or Nothing; any other array
    ''' throws InvalidCastException on assignment.
    ''' </summary>
    Public Property ReadRequest() As Array
        Get
            Return F_REQ_MDB_READ
        End Get
        Set(ByVal valore As Array)
            F_REQ_MDB_READ = valore
        End Set
    End Property

    Public Property WriteRequest() As Array
        Get
            Return F_REQ_MDB_WRITE
        End Get
        Set(ByVal valore As Array)
            F_REQ_MDB_WRITE = valore
        End Set
    End Property

    ''' <summary>
    ''' Accepts only a Comando_Modbus() array or Nothing.
    ''' </summary>
    Public Property ReadRegsCommand() As Array
        Get
            Return ModbusReadCommand
        End Get
        Set(ByVal valore As Array)
            ModbusReadCommand = valore
        End Set
    End Property

    Public Property WriteRegCommand() As Array
        Get
            Return ModbusWriteCommand
        End Get
        Set(ByVal valore As Array)
            ModbusWriteCommand = valore
        End Set
    End Property

    ''' <summary>
    ''' Accepts only a BufferMDB_Rx() array or Nothing.
    ''' </summary>
    Public Property RispostaRead() As Array
        Get
            Return ModbusRispostaRead
        End Get
        Set(ByVal valore As Array)
            ModbusRispostaRead = valore
        End Set
    End Property

    Public Property RispostaWrite() As Array
        Get
            Return ModbusRispostaWrite
        End Get
        Set(ByVal valore As Array)
            ModbusRispostaWrite = valore
        End Set
    End Property
    ' ************************************************************************************************************************************************************************************************************************************************************************************
    ' *** Part 2 - Form Set Up
    ' ************************************************************************************************************************************************************************************************************************************************************************************
    Private Sub Form_Modbus_Dialog_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate


    End Sub

    Private Sub Form_Modbus_Dialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim MyPosHeight As Integer

        ' Height is taken from MyWindowHeight, which adds 10 pixels under DWM composition.
        MyPosHeight = MyWindowHeight()
        Me.Dock = DockStyle.None
        Me.Height = MyPosHeight
        ' Position comes from PosX and PosY, which must be set before the form is shown.
        Me.Top = PositionY
        Me.Left = PositionX

        ' Richiamo le procedure preposte al disegno
        ' Disegno della toolstrip
        CreaControlliTerminal()

        'Disegno della statusstrip e selettore porta com
        CreaControlliUser()

        ' Richiamo le procedure necessarie per lo stato di partenza
        Disponi_Tutto_Terminal()

        ' Resets GO and F_Device_Connesso after Disponi_Tutto_Terminal has refreshed the ports.
        Disponi_Tutto_User()

    End Sub

    Private Sub Form_Modbus_Dialog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Resize_Controlli_Utente()


    End Sub

    Private Sub Form2_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

    End Sub

    ''' <summary>
    ''' Keeps the window where it is placed: move requests are dropped before they reach the base
    ''' handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' WM_SYSCOMMAND (0x112) with SC_MOVE (0xF010) is Move from the system menu.
        If m.Msg = &H112 AndAlso m.WParam.ToInt32() = &HF010 Then
            '===============================
            ' Trapped Move Command from System Menu
            '===============================
            Return
        End If
        ' WM_NCLBUTTONDOWN (0xA1) on HTCAPTION (2) is a drag started on the title bar.
        If m.Msg = &HA1 AndAlso m.WParam.ToInt32() = 2 Then

            '===============================
            ' Trapped TitleBar Move Event
            '===============================

            Return
        End If

        ' Every other message keeps its default handling.
        MyBase.WndProc(m)
    End Sub

    Private Sub Form_Modbus_Dialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Cursor = Cursors.WaitCursor

        'Memorizzazione delle variabili modificate per ritrovarle al prossimo lancio del programma
        My.Settings.PortaCOM = CommPort
        My.Settings.Bitrate = Bitrate
        My.Settings.Save()

        'Disconnessione controllata da parte del client
        F_Richiesta_Connessione = False
        ' Forces a disconnect so flags and grid end in the stopped state.
        Connetti_Disconnetti()

        Set_Disconnessione_User()

        ' Clears the identity flags so the next session must match product, model and version
        ' again before writing.
        F_PROD_OK = False
        F_MOD_OK = False
        F_VER_OK = False
        F_ABILITA_WR = False


    End Sub

    Private Sub Form_Modbus_Dialog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ' ************************************************************************************************************************************************************************************************************************************************************************************
    ' *** Part 3 - Toolbar et Statusbar
    ' ************************************************************************************************************************************************************************************************************************************************************************************************
    Private Sub GO_STOP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GO_STOP.Click
        ' Disabled during the toggle, because Connetti_Disconnetti calls DoEvents, which could
        ' otherwise deliver a second click into this handler.
        GO_STOP.Enabled = False

        'Inverto il pulsante premuto
        If (F_Richiesta_Connessione = False) Then
            F_Richiesta_Connessione = True
        Else
            'Bisogna disconnettere il device
            F_Richiesta_Connessione = False
        End If

        'Connetti o disconnetti il dispositivo
        Connetti_Disconnetti()

        ' Connetti_Disconnetti sets F_Device_Connesso from the request, so GO builds the read
        ' commands and STOP locks the write column.
        GO_STOP.Enabled = True

        'Se non è connesso allora fine procedura
        If (F_Device_Connesso) Then
            'Prepara il client per la ricezione dei dati dallo strumento
            Set_Connessione_User()
        Else
            Set_Disconnessione_User()
        End If

        Exit Sub

    End Sub

    Private Sub Combo_SelCOM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Combo_SelCOM.Click

        ' Ports are re-enumerated each time the button is clicked, so newly attached ports appear;
        ' with none left the application ends.
        Aggiorna_Lista_Porte_COM()
        Exit Sub

    End Sub

    Private Sub Combo_SelCOM_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Combo_SelCOM.DropDownItemClicked
        Combo_SelCOM.Text = e.ClickedItem.Text
        ' Saved at once rather than only on closing.
        CommPort = Combo_SelCOM.Text

        'Memorizzazione delle variabili modificate per ritrovarle al prossimo lancio del programma
        My.Settings.PortaCOM = CommPort
        My.Settings.Save()
        Exit Sub

    End Sub

    Private Sub Combo_SelSpeedCOM_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Combo_SelSpeedCOM.DropDownItemClicked

        Combo_SelSpeedCOM.Text = e.ClickedItem.Text
        Bitrate = Combo_SelSpeedCOM.Text

        'Memorizzazione delle variabili modificate per ritrovarle al prossimo lancio del programma
        My.Settings.Bitrate = Bitrate
        My.Settings.Save()
        Exit Sub

    End Sub

    Private Sub errbutton_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ErrButton.Click
        'Quando l'utente preme il pulsante errori : azzera il contatore degli errori

        ErrorCount = 0
        ' sender is ErrButton, whose text shows the counter.
        sender.text = ErrorCount
        Exit Sub
    End Sub

    ''' <summary>
    ''' Only reflects F_Richiesta_Connessione on the toolbar and in F_Device_Connesso; no port is
    ''' opened or closed here.
    ''' </summary>
    Public Sub Connetti_Disconnetti()
        ' ******************************************************************************************************************************************************************
        ' Name: connetti_disconnetti
        ' Description: 
        '       Questa procedura sfrutta una variabile booleana per
        '	conoscere lo stato del dispositivo e di conseguenza provvede 
        '	alle necessarie modifiche sulla GUI
        ' Parameters: NIENTE
        '
        Try

            'Visualizza i led di colore verde
            Led_TX.Visible = True
            Led_RX.Visible = True
            Led_ERR.Visible = True

            'Cambia lo stato del pulsante GO-STOP
            'Se il client non è connesso allora il server è in listening : bisogna visualizzare il pulsante di STOP
            If F_Richiesta_Connessione = True Then
                My.Application.DoEvents()
                ' The port cannot be changed while connected.
                Combo_SelCOM.Enabled = False

                GO_STOP.Text = "STOP"
                GO_STOP.Image = My.Resources.sign_stop
                GO_STOP.BackColor = Color.Green

                F_Device_Connesso = True    'Mantiene traccia dello stato corrente del server

            Else
                'Se il client è connesso allora il server è in listening : uscendo programma con questo stato sul server, allora al successivo avvio programma sarà possibile inizializzare la seriale
                'E' possibile visualizzare il pulsante di GO
                GO_STOP.Text = "GO"
                GO_STOP.Image = My.Resources.signal_flag_checkered
                GO_STOP.BackColor = Color.LightGreen

                Combo_SelCOM.Enabled = True
                F_Device_Connesso = False

                'Aggiorna lista delle seriali disponibili
                Disponi_Tutto_Terminal()
            End If

            'Gestione dell'errore (non viene riconosciuto lo stato)
        Catch ex As Exception

            MsgBox(ex.Message)

            'Aggiorna lista delle seriali disponibili
            Disponi_Tutto_Terminal()
        End Try

    End Sub

    Private Sub Aggiorna_Lista_Porte_COM()
        Dim errcode As Short

        errcode = Update_Combo_SelCom(Combo_SelCOM)
        ' With no serial port at all, End terminates the whole application, not just this dialog.
        If errcode < 0 Then
            End
        End If
        CommPort = Combo_SelCOM.Text
        Exit Sub

    End Sub

    ''' <summary>
    ''' Resets the LEDs, the message and the connection request, then re-enumerates ports, ending
    ''' the application when none remain.
    ''' </summary>
    Private Sub Disponi_Tutto_Terminal()
        ' ******************************************************************************************************************************************************************
        ' Name: Disponi_Tutto
        ' Description: 
        '	Gestisce la ciclica abilitazione/disabilitazione/colorazione controlli
        ' Parameters: nn.a
        ' Return: nn.a
        '
        ' ******************************************************************************************************************************************************************
        ' Resetta i led del server
        Led_TX.BackColor = LedColor_TX_Off
        Led_RX.BackColor = LedColor_RX_Off
        Led_ERR.BackColor = LedColor_ERR_Off

        'Resetta il messaggio di stato
        Status_Message.Text = ""
        Status_Message.BackColor = System.Drawing.Color.White

        'Permette all'utente di scegliere la seriale ed il bit rate per la comunicazione
        Combo_SelCOM.Enabled = True

        'Resetta la variabile che contiene lo stato del dispositivo
        F_Richiesta_Connessione = False


        ' Aggiorna lista porte COM
        Aggiorna_Lista_Porte_COM()

    End Sub

    Private Sub CreaControlliTerminal()
        ' ******************************************************************************************************************************************************************
        ' Name: CreaTerminal
        ' Description: 
        '	Assegna le caratteristiche ai controlli disegnati in maniera manuale
        ' Parameters: nn.a
        ' Return: nn.a
        '
        ' ******************************************************************************************************************************************************************

        'Caratteristiche della barra dei comandi
        With Me.BarraComandi
            .AutoSize = False
            ' The toolbar is 4 pixels taller than the 64-pixel buttons.
            .Height = 64 + 4
        End With
        Me.Controls.Add(Me.BarraComandi)

        'Caratteristiche della statusbar
        With Me.BarraDiStato
            .BackgroundImage = My.Resources.Sfuma_Blu_01R
        End With
        Me.Controls.Add(Me.BarraDiStato)


        'Caratteristiche del selettore della seriale com
        With Combo_SelCOM
            .Name = "TSSB_PortaCom"
            .AutoSize = False
            .Width = KLarghezzaPulsanti
            .Height = KAltezzaPulsanti
            .Image = My.Resources.Cannon_9p_64_01
            .ImageScaling = ToolStripItemImageScaling.None
            .BackColor = Color.Gold
            .Tag = "SelCOM"
            .Font = New Font(Font, FontStyle.Bold)
        End With
        Me.BarraComandi.Items.Add(Combo_SelCOM)

        ' Popola la combo della selezione porta com 
        Dim errcode As Short

        errcode = Prep_Combo_SelCom(Combo_SelCOM)
        If errcode < 0 Then
            End
        End If
        ' A saved port is kept only if it is still listed; otherwise the first port chosen by
        ' Prep_Combo_SelCom stays.
        For Each MyCOM As Object In Combo_SelCOM.DropDownItems
            If CommPort = MyCOM.text Then Combo_SelCOM.Text = CommPort
        Next
        CommPort = Combo_SelCOM.Text

        'Caratteristiche del selettore dello speed delle comunicazioni
        With Combo_SelSpeedCOM
            .Name = "TSSB_SpeedCom"
            .AutoSize = False
            .Width = KLarghezzaPulsanti
            .Height = KAltezzaPulsanti
            .Image = My.Resources.gauge
            .ImageScaling = ToolStripItemImageScaling.None
            .BackColor = Color.FromArgb(128, 128, 255)
            .Tag = "SelSpeedCOM"
            .Font = New Font(Font, FontStyle.Bold)
        End With
        Me.BarraComandi.Items.Add(Combo_SelSpeedCOM)

        'Popola la combo con tutti i bitrate disponibili
        Prep_Combo_SelBitrate(Combo_SelSpeedCOM)
        ' Likewise a saved bitrate must be in the list, or 115200 stays.
        For Each MyBitrate As Object In Combo_SelSpeedCOM.DropDownItems
            If Bitrate = MyBitrate.text Then Combo_SelSpeedCOM.Text = Bitrate
        Next
        Bitrate = Combo_SelSpeedCOM.Text

        'Caratteristiche del selettore Go_Stop
        With GO_STOP
            .AutoSize = False
            .Width = KLarghezzaPulsanti
            .Height = KAltezzaPulsanti
            .Text = "GO"
            .Tag = "GO_STOP"
            .Image = My.Resources.signal_flag_checkered
            .ImageScaling = ToolStripItemImageScaling.None
            .BackColor = Color.LightGreen
            .Font = New Font(Font, FontStyle.Bold)
        End With
        ' NOREAD tables get no GO button, so polling is never started for them. TabellaRegistri is
        ' indexed by Me.Tag, which must be set before Load.
        If Not (TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOREAD") Then
            Me.BarraComandi.Items.Add(Me.GO_STOP)
        End If

        With Me.Led_TX
            .Text = "T"                         'Etichetta del quadratino
            .BackColor = LedColor_TX_Off      'Coloro di base il led posevolmente
            .AutoSize = False                   'Faccio in modo che posso decidere le dimensioni del quadratino
            .BorderStyle = Border3DStyle.Sunken   'Modifichiamo lo stile del bordo (non funziona per problema microsoft)
            .BorderSides = ToolStripStatusLabelBorderSides.All
            .Width = 17             'Larghezza del led (pixels)
            .Height = 17            'Altezza del led
        End With
        Me.BarraDiStato.Items.Add(Me.Led_TX)

        With Me.Led_RX
            .Text = "R"                         'Etichetta del quadratino
            .BackColor = LedColor_RX_Off      'Coloro di base il led posevolmente
            .AutoSize = False                   'Faccio in modo che posso decidere le dimensioni del quadratino
            .BorderStyle = Border3DStyle.Sunken   'Modifichiamo lo stile del bordo (non funziona per problema microsoft)
            .BorderSides = ToolStripStatusLabelBorderSides.All
            .Width = 17             'Larghezza del led (pixels)
            .Height = 17            'Altezza del led
        End With
        Me.BarraDiStato.Items.Add(Me.Led_RX)

        With Me.Led_ERR
            .Text = "E"                         'Etichetta del quadratino
            .BackColor = LedColor_ERR_Off      'Coloro di base il led posevolmente
            .AutoSize = False                   'Faccio in modo che posso decidere le dimensioni del quadratino
            .BorderStyle = Border3DStyle.Sunken   'Modifichiamo lo stile del bordo (non funziona per problema microsoft)
            .BorderSides = ToolStripStatusLabelBorderSides.All
            .Width = 17             'Larghezza del led (pixels)
            .Height = 17            'Altezza del led

        End With
        Me.BarraDiStato.Items.Add(Me.Led_ERR)

        With Me.ErrButton
            .Text = ErrorCount
            .Height = 17
            .AutoSize = False
            .Width = 68
        End With
        Me.BarraDiStato.Items.Add(Me.ErrButton)

        With Me.Status_Message
            .Text = ""
            .BackColor = System.Drawing.Color.White
            .AutoSize = False
            .BorderStyle = Border3DStyle.Sunken
            .BorderSides = ToolStripStatusLabelBorderSides.All

            .Height = 17
            .Spring = True
        End With
        Me.BarraDiStato.Items.Add(Me.Status_Message)

        Exit Sub

    End Sub

    Public Function ElencoPorteCOM() As SortedList
        ' ******************************************************************************************************************************************************************
        ' Name: Elenco Porte
        ' Description: 
        '	Restituisce l'elenco delle porte seriali disponibili
        ' Parameters: nn.a
        '
        ' ******************************************************************************************************************************************************************

        Dim lista_ports As String
        Dim lista_seriali As New SortedList
        Dim my_port As String
        Dim my_port_num As Integer
        Dim IN_COM As Boolean

        ' An empty list when the system reports no ports.
        lista_seriali.Capacity = My.Computer.Ports.SerialPortNames.Count
        If lista_seriali.Capacity > 0 Then
            For Each lista_ports In My.Computer.Ports.SerialPortNames
                my_port = lista_ports
                ' Voglio che la stringa contenga COM cosi posso spazzare via tutte le altre porte (che mettono i bastoni nelle ruote della combo)
                IN_COM = (InStr(UCase(my_port), "COM", CompareMethod.Text) > 0)
                If IN_COM Then
                    ' Takes the digits after the first three characters, so the name must be three
                    ' characters followed by a number; any other tail throws on the Integer
                    ' conversion.
                    my_port_num = Mid(my_port, 4)
                    ' The key is the port number minus one, so the list sorts numerically: COM2
                    ' gets 1 and COM10 gets 9. A repeated number throws in SortedList.Add.
                    lista_seriali.Add(my_port_num - 1, my_port)
                ElseIf my_port.StartsWith("/dev/") Then
                    ' Mono names the ports by their device files; they follow the COM ports.
                    lista_seriali.Add(100000 + lista_seriali.Count, my_port)
                End If
            Next
        End If
        Return lista_seriali
    End Function

    Private Function Prep_Combo_SelCom(ByRef DropButton As ToolStripDropDownButton) As Short
        ' ******************************************************************************************************************************************************************
        ' Name: Prep_Combo_SelCOM
        ' Description: 
        '	Aggiorna la lista delle seriali disponibili e 
        '   restituisce:
        '   -1 se non ci sono seriali disponibili
        '   1 se la lista contiene almeno una porta seriale
        ' Parameters: nn.a
        ' Return: nn.a
        ' ******************************************************************************************************************************************************************
        Dim lista_seriali As New SortedList

        lista_seriali = ElencoPorteCOM()
        ' -1 unless at least one port is listed; on -1 the drop-down is left untouched.
        Prep_Combo_SelCom = -1
        If lista_seriali.Count = 0 Then
            MsgBox("All Serial Ports in this System are unavailable or are nonexistent." & vbNewLine & _
                   "Correct the problem and try again.", MsgBoxStyle.Critical)
            Exit Function

        Else
            Prep_Combo_SelCom = 1
            DropButton.DropDownItems.Clear()
            For i = 0 To lista_seriali.Count - 1
                DropButton.DropDownItems.Add(lista_seriali.Values(i))
            Next
            ' The first port, the lowest number, becomes the selection.
            DropButton.Text = DropButton.DropDownItems.Item(0).Text
        End If


        Exit Function

    End Function

    Private Function Update_Combo_SelCom(ByRef DropButton As ToolStripDropDownButton) As Short
        ' ******************************************************************************************************************************************************************
        ' Name: Update_Combo_SelCOM
        ' Description: 
        '	Aggiorna la lista delle seriali disponibili e 
        '   restituisce:
        '   -1 se non ci sono seriali disponibili
        '   1 se la lista contiene almeno una porta seriale
        ' Parameters: nn.a
        ' Return: nn.a
        ' ******************************************************************************************************************************************************************
        Dim lista_seriali As New SortedList
        Dim OLD_CH_FOUND As Boolean = False

        lista_seriali = ElencoPorteCOM()
        Update_Combo_SelCom = -1
        If lista_seriali.Count = 0 Then
            MsgBox("All Serial Ports in this System are unavailable or are nonexistent." & vbNewLine & _
                   "Correct the problem and try again.", MsgBoxStyle.Critical)
            Exit Function

        Else
            Update_Combo_SelCom = 1
            DropButton.DropDownItems.Clear()
            For i = 0 To lista_seriali.Count - 1
                DropButton.DropDownItems.Add(lista_seriali.Values(i))
                If DropButton.Text = lista_seriali.Values(i) Then OLD_CH_FOUND = True
            Next
            ' Keeps the current selection if that port is still present; otherwise falls back to
            ' the first port and updates CommPort.
            If Not OLD_CH_FOUND Then
                DropButton.Text = DropButton.DropDownItems.Item(0).Text
                CommPort = DropButton.Text
            End If
        End If


        Exit Function

    End Function

    Private Function Prep_Combo_SelBitrate(ByRef DropButton As ToolStripDropDownButton) As Short
        ' ******************************************************************************************************************************************************************
        ' Name: PrepCOMSpeed
        ' Description: 
        '	Popola la lista dei bitrate disponibili e 
        '   seleziona 115200 come valore predefinito
        ' Parameters: nn.a
        ' Return: nn.a
        ' ******************************************************************************************************************************************************************

        DropButton.DropDownItems.Clear()
        DropButton.Text = ""
        DropButton.DropDownItems.Add("9600")
        DropButton.DropDownItems.Add("19200")
        DropButton.DropDownItems.Add("38400")
        DropButton.DropDownItems.Add("57600")
        DropButton.DropDownItems.Add("115200")
        DropButton.DropDownItems.Add("230400")
        ' 115200 is the default; CreaControlliTerminal replaces it with a saved bitrate found in
        ' this list.
        DropButton.Text = "115200"

    End Function

    ' ************************************************************************************************************************************************************************************************************************************************************************************
    ' *** Part 4 - Corpo del form
    ' ************************************************************************************************************************************************************************************************************************************************************************************************
    Private WithEvents Button_Open_Directory As New Button
    Private WithEvents Button_Write As New ToolStripButton
    Private Pannello_Registri As New Panel
    Private TBLY_Registri As Object = New TableLayoutPanel
    Public WithEvents DGrid_Registers As MyDGV
    ''' <summary>
    ''' Set by the Write button and cleared by ReadWrite_ChildForm once the writes are armed.
    ''' </summary>
    Private F_Richiesta_WriteRegs As Boolean = False
    Private WithEvents FolderDlg As New MyFolderDialog()
    ''' <summary>
    ''' One entry per node, built by Set_Connessione_User and walked by Prep_Modbus_Write.
    ''' </summary>
    Private GruppiRegistri() As Nodo_registro
    ''' <summary>
    ''' Set by DecStringToBytes when a value parsed but fell outside the register range.
    ''' </summary>
    Private F_Out_Of_Range As Boolean = False
    Private F_EXIST_WR As Boolean = False

    ''' <summary>
    ''' PreserveSig False turns a failing HRESULT into an exception and returns the BOOL output as
    ''' the result; AeroIsMessingWithUs catches that exception.
    ''' </summary>
    <DllImport("dwmapi.dll", PreserveSig:=False)> _
    Public Shared Function DwmIsCompositionEnabled() As Boolean
    End Function

    Private Sub Button_Open_Directory_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The button caption is its state. "Select Genset Model" opens the folder dialog and
        ' switches the caption to "OK"; any other caption validates the chosen folder. Changing
        ' either caption text breaks this toggle.
        Dim TestString As String
        Dim ModelDir As String
        Dim errcode As Boolean

        ' Se è premuto change model cerco una nuova tabella
        If sender.text = "Select Genset Model" Then
            Try
                TestString = "\MDBConfig_Resources"
                ModelDir = My.Application.Info.DirectoryPath & TestString
                ' Makes sure the resources folder exists before the dialog is pointed at it.
                My.Computer.FileSystem.CreateDirectory(ModelDir)

                ' Apro il folder dialog che mi seleziona i soli path delle directory di modelli
                FolderDlg.Visible = True
                'Ricorda la posizione dell'ultima directory aperta
                If String.IsNullOrEmpty(ValidFolder) Then
                    FolderDlg.SelDirFullPath(ModelDir)
                Else
                    FolderDlg.SelDirFullPath(ValidFolder)
                End If

                FolderDlg.Select()

                sender.text = "OK"

            Catch ex As Exception
                MsgBox(ex)
            End Try

        Else
            ' Controllo se la directory contiene files modbus validi
            errcode = Prepara_Registri(FolderDlg.SelectedNode.Tag)

            ' Prepara_Registri's result decides the outcome. Success hides the dialog, keeps the
            ' folder in ValidFolder for the next opening and enables GO. Failure keeps GO disabled
            ' and the dialog focused.
            If errcode Then
                FolderDlg.Visible = False
                ValidFolder = FolderDlg.SelectedNode.Tag
                GO_STOP.Enabled = True
                sender.text = "Select Genset Model"
            Else
                GO_STOP.Enabled = False
                FolderDlg.Select()
            End If


        End If

        Exit Sub

    End Sub

    Private Sub Button_Write_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Write.Click
        ' Mono closes the drop-down a clicked item sits in only if the item is still enabled after
        ' its click; Windows closes it either way.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then BarraComandi.OverflowButton.HideDropDown()
        ' Stays disabled until SetupValoriGrigliaWrite enables it again, so a second write cannot
        ' be requested while one is pending.
        Button_Write.Enabled = False
        F_Richiesta_WriteRegs = True
        ' Setting F_Device_Connesso True sends ReadWrite_ChildForm, when not polling, down the
        ' branch that first builds the groups and reads before writing.
        F_Device_Connesso = True


    End Sub

    Private Sub DGrid_Registers_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
        Dim Editingrow As Integer, EditingCol As Integer
        Editingrow = sender.CurrentCell.RowIndex
        EditingCol = sender.CurrentCell.ColumnIndex

        If Editingrow < 0 Then
            Exit Sub
        End If

        ' Se intercetto che dal keypress viene attivato l'editing
        If (EditingCol = 5) And (e.Control IsNot Nothing) Then
            ' Get a reference to the editing control.
            Dim MyText As TextBox = e.Control
            ' Each edit starts from an empty box. The key filters are attached only at column 5,
            ' which holds Prog Value when the table also has a Read Value column.
            MyText.Text = ""

            ' Attach an event handler for the
            ' KeyDown, KeyPress and KeyUp events.
            RemoveHandler MyText.KeyDown, AddressOf TextBox_KeyDown
            RemoveHandler MyText.KeyPress, AddressOf TextBox_KeyPress
            RemoveHandler MyText.KeyUp, AddressOf TextBox_KeyUp
            AddHandler MyText.KeyDown, AddressOf TextBox_KeyDown
            AddHandler MyText.KeyPress, AddressOf TextBox_KeyPress
            AddHandler MyText.KeyUp, AddressOf TextBox_KeyUp
        End If

    End Sub

    ' The event handler for the KeyUp event.
    Private Sub TextBox_KeyUp(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs)


        ' Copies the typed text into the cell on every key release, so Prep_Modbus_Write reads it
        ' even while the edit is still open.
        Dim StringaDigit As String
        StringaDigit = sender.text
        sender.editingcontroldatagridview.currentcell.value = StringaDigit

    End Sub

    ' The event handler for the KeyDown event.
    Private Sub TextBox_KeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    ' The event handler for the KeyPress event.
    Private Sub TextBox_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Filters each keystroke in the Prog Value editor by the row's TipoNumero and Decimali;
        ' setting e.Handled drops the key. An empty Decimali or "N" means an integer register.
        Dim c As Char
        Dim RowIndex As Integer
        Dim ColIndex As Integer
        Dim TipoNumero As String
        Dim Decimali As String
        Dim Index As UInteger
        Dim TestString As String
        Dim TestStringa As String
        Dim PosizioneCursore As Object
        Dim c1 As Char

        c = e.KeyChar

        RowIndex = sender.editingcontroldatagridview.currentcell.Rowindex
        ColIndex = sender.editingcontroldatagridview.currentcell.Columnindex
        ' The row index is used for TabellaRegistri, which is valid because grid rows follow the
        ' table one to one.
        Index = sender.editingcontrolrowindex

        TipoNumero = TabellaRegistri(Me.Tag).Registri(Index).TipoNumero
        Decimali = TabellaRegistri(Me.Tag).Registri(Index).Decimali

        ' Se il registro è in formato decimale
        If TipoNumero = "DEC" Or TipoNumero = "DECS" Then
            ' Se il tipo di conversione passa al grado successivo
            If TipoNumero = "DEC" Then

                ' Cerco la presenza di punti decimali 
                If String.IsNullOrEmpty(Decimali) Or Decimali = "N" Then
                    ' Solo intero senza decimali
                    If ImmissioneTesto_DecUnsigned(c, True) = Chr(0) Then e.Handled = True
                Else
                    ' Intero unsigned con decimali possibili
                    If ImmissioneTesto_DecUnsigned(c, False) = Chr(0) Then e.Handled = True

                End If

            End If

            If TipoNumero = "DECS" Then
                '  Lavora con segno
                ' Cerco la presenza di punti decimali 
                If String.IsNullOrEmpty(Decimali) Or Decimali = "N" Then
                    ' Intero con segno senza decimali
                    If ImmissioneTesto_DecSigned(c, True) = Chr(0) Then e.Handled = True
                Else
                    ' Intero con segno con decimali
                    If ImmissioneTesto_DecSigned(c, False) = Chr(0) Then e.Handled = True

                End If

                ' Consento l'immissione del segno meno all'inizio della stringa solamente
                If c = "-" Then
                    TestString = sender.text

                    ' The minus is accepted only at caret position 0, and only if the text does
                    ' not already contain one.
                    If TestString.Contains("-") Then
                        e.Handled = True
                    Else
                        PosizioneCursore = sender.selectionstart
                        If sender.selectionstart > 0 Then
                            e.Handled = True

                        End If
                    End If
                End If
            End If

            ' Testo la presenza di separatore per i soli numeri finiti
            If Not String.IsNullOrEmpty(Decimali) And Decimali <> "N" Then
                ' At most one dot, and only for registers that have decimals.
                If c = "." Then
                    TestStringa = sender.text

                    If TestStringa.Contains(".") Then
                        e.Handled = True
                    End If
                End If
            End If

        End If

        ' Se il registro è in formato esadecimale
        If TipoNumero = "HEX" Then
            ' Se il tipo di input è esadecimale
            If ImmissioneTesto_Hex(c) = Chr(0) Then e.Handled = True
        End If

        If TipoNumero = "BIN" Or TipoNumero = "BOL" Then
            ' Se il tipo di input è binario
            c1 = ImmissioneTesto_Bin(c)
            If c1 = Chr(0) Then e.Handled = True
            ' Se binario aggiungo funzione
            If TipoNumero = "BOL" And Not String.IsNullOrEmpty(sender.text) Then
                ' A BOL value is a single 0 or 1: once text exists, only backspace, Ctrl+X and
                ' Enter pass.
                If c1 = Chr(8) Then
                ElseIf c1 = Chr(24) Then
                ElseIf c1 = Chr(13) Then

                Else
                    e.Handled = True
                End If
            End If
        End If

    End Sub

    Private Sub Resize_Controlli_Utente()
        ' Load sets Height before the panel and grid exist, which already raises Resize; this flag
        ' keeps the handler from touching a grid that is still Nothing.
        If F_Setup_Controls = True Then
            ' The panel takes whatever height the toolbar and status label leave.
            Pannello_Registri.Height = Me.ClientSize.Height - BarraComandi.Height - Status_Message.Height
            DGrid_Registers.Height = Pannello_Registri.ClientSize.Height
        End If
    End Sub

    Private Sub Disponi_Tutto_User()


        My.Application.DoEvents()

        'Permette all'utente di connettersi
        GO_STOP.Text = "GO"
        GO_STOP.Image = My.Resources.signal_flag_checkered
        GO_STOP.BackColor = Color.LightGreen

        'L'utente può selezionare la porta che preferisce per connettersi/disconnettersi
        Combo_SelCOM.Enabled = True

        'Se non è attivata un'ulteriore comunicazione disabilito nuovamente il pulsante
        F_Device_Connesso = False


        Status_Message.BackColor = System.Drawing.Color.White


    End Sub
    ' ***************************************************************************************

    Private Sub Set_Disconnessione_User()


        ' Greys Read Value when disconnected or without responses.
        TestDecoloraGriglia(DGrid_Registers)

        ' Inizializzo le variabili che indicano la buona connessione al dispositivo
        F_PROD_OK = False
        F_MOD_OK = False
        F_VER_OK = False

        'Disabilito la possibilità di scrivere nei registri in sola lettura e normali
        If F_ABILITA_WR And F_EXIST_WR Then
            ' Only when writing was enabled and a Prog Value column exists: every Prog Value cell
            ' is locked, cleared and whitened.
            F_ABILITA_WR = False
            Button_Write.Enabled = False
            For n = 0 To TabellaRegistri(Me.Tag).Registri.Count - 1
                DGrid_Registers.Item("Register_ProgVal", n).ReadOnly = True
                DGrid_Registers.Item("Register_ProgVal", n).Value = ""
                DGrid_Registers.Item("Register_ProgVal", n).Style.BackColor = System.Drawing.Color.White
            Next
        End If


    End Sub

    ''' <summary>
    ''' Decides per call what to arm next. Returns True when a request was armed, when a write is
    ''' pending, or when a NOREAD table is idle. Returns False when not polling on a readable table.
    ''' Reads are armed only through Function_03_04 and writes only through Function_06.
    ''' </summary>
    Public Function ReadWrite_ChildForm() As Boolean
        ' ***************************************************
        ' *** Seleziona tra  lettura o scrittura
        ' ***************************************************

        Dim ce As Boolean = False


        ' Se non è in corso una richiesta to write seleziono Read e vado
        If F_Richiesta_WriteRegs = False Then
            If F_Richiesta_Connessione = True Then
                ' Read Holding registers
                Function_03_04()
                ce = True

            Else

                ' Not polling and no write pending, so the device counts as disconnected.
                F_Device_Connesso = False
                If TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOREAD" Then
                    ce = True
                End If

            End If
        Else
            ' Se è in corso una richiesta to write seleziono Write e vado
            ' Se F_richiesta_connessione = False allora sono su un dislay e NON devo leggere
            If F_Richiesta_Connessione = False Then
                ' A write without polling takes two calls. The first call, with F_Device_Connesso
                ' set by Button_Write_Click, builds the groups, arms a read and clears the flag.
                ' The second call builds and arms the writes, reads again and ends the write
                ' request.
                If F_Device_Connesso = True Then
                    ' GruppiRegistri must exist before Prep_Modbus_Write; without polling nothing
                    ' else has built it.
                    Set_Connessione_User()
                    ' Read Holding registers
                    Function_03_04()

                    F_Device_Connesso = False
                Else
                    ' Write Holding registers per settare lo strumento in condizioni di lettura dati
                    Prep_Modbus_Write()
                    Function_06()
                    Function_03_04()

                    F_Device_Connesso = True
                    F_Richiesta_WriteRegs = False
                End If
            Else
                ' Se sono in comunicazione durante la camparzione (no richiesta di lettura e il modulo è connesso)
                ' procedere in scrittura solo se ho risposta cumulativa in lettura con successo
                If Not ModbusRispostaRead Is Nothing Then
                    ' While polling, writes wait until a read response array exists; until then
                    ' only reads are armed.
                    Prep_Modbus_Write()
                    Function_06()
                    F_Richiesta_WriteRegs = False
                Else
                    Function_03_04()
                End If

            End If

            ce = True
        End If


        Return ce

    End Function

    Private Sub Set_Connessione_User()
        'dichiarazioni
        Dim sl_idnodo As New SortedList
        Dim index_nodo As Integer
        Dim contanodi As Integer
        Dim nodo As Integer
        Dim mynode As Object
        Dim addrh As Integer
        Dim numeroregistri As Integer
        Dim Tag As Object
        Dim indirizzoarray As Integer

        index_nodo = 0
        contanodi = 0

        For contanodi = 0 To TabellaRegistri(Me.Tag).Registri.Count - 1
            'Salvo l'id del nodo letto
            nodo = TabellaRegistri(Me.Tag).Registri(contanodi).Nodo
            'Se non è già mappato il numero del nodo lo aggiungo alla lista
            If Not sl_idnodo.ContainsValue(nodo) Then
                ' Node ids are stored as values under a running index, so groups keep the order in
                ' which nodes first appear in the table.
                sl_idnodo.Add(index_nodo, nodo)
                index_nodo += 1
            End If
        Next

        ' One group per distinct node. With an empty table this is an empty array, and no read
        ' command is built.
        ReDim GruppiRegistri(sl_idnodo.Count - 1)


        'Memorizzazione dei valori fondamentali per ogni nodo/gruppo 
        For i = 0 To sl_idnodo.Count - 1
            ' MinAddress starts at 0xFFFF and MaxAddress at 0, so the first register of the node
            ' sets both.
            GruppiRegistri(i).MinAddress = &HFFFF
            GruppiRegistri(i).MaxAddress = 0

            GruppiRegistri(i).Nodo_Registro = New System.Collections.SortedList

            mynode = sl_idnodo(i)

            'Spazzolo la tabella dei registri alla ricerca di quelli che hanno il nodo salvato nell'array
            For cc = 0 To TabellaRegistri(Me.Tag).Registri.Count - 1
                If TabellaRegistri(Me.Tag).Registri(cc).Nodo = mynode Then

                    ' Se non è già mappato lo eventuale secondo half-word di un registro a 32 bit
                    addrh = TabellaRegistri(Me.Tag).Registri(cc).Indirizzo

                    ' Keyed by address, so a second row at the same address, such as another bit
                    ' of a BOL register, is not added again. Keys stay sorted, so GetKey(0) below
                    ' is the group's lowest address.
                    If Not GruppiRegistri(i).Nodo_Registro.ContainsKey(addrh) Then
                        ' mi segno il numero del registro
                        GruppiRegistri(i).Nodo_Registro.Add(addrh, mynode)
                        ' Cerco l'indirizzo minimo di un gruppo di Nodi
                        If GruppiRegistri(i).MinAddress >= addrh Then
                            GruppiRegistri(i).MinAddress = addrh
                        End If

                        ' Allinemento tenuto conto CORRETTO del registro a 32 bit
                        If TabellaRegistri(Me.Tag).Registri(cc).AllineamentoBytes = "BBBB" Then
                            ' For a 32-bit register the incremented address is the one the max
                            ' check sees, so the read span reaches its second half-word.
                            addrh += 1
                        End If

                        ' Cerco l'indirizzo massimo di un gruppo di Nodi
                        If GruppiRegistri(i).MaxAddress <= addrh Then
                            GruppiRegistri(i).MaxAddress = addrh
                        End If


                    End If

                End If

            Next
        Next

        ModbusReadCommand = Nothing
        ModbusRispostaRead = Nothing

        F_REQ_MDB_READ = Nothing

        index_nodo = 0
        For i = 0 To GruppiRegistri.Count - 1
            ' The span runs from the lowest to the highest address of the node, both ends
            ' included: MinAddress 100 and MaxAddress 105 give 6 registers. Unlisted addresses
            ' inside the span are read as well.
            numeroregistri = GruppiRegistri(i).MaxAddress - GruppiRegistri(i).MinAddress + 1
            ' Both the node id and the starting address come from the lowest key of the group.
            Tag = GruppiRegistri(i).Nodo_Registro.GetByIndex(0)
            indirizzoarray = GruppiRegistri(i).Nodo_Registro.GetKey(0)
            'Massimo numero di registri consentito da letture in blocco. 
            If numeroregistri > 125 Then
                ' Modbus function 03 reads at most 125 registers per request. A wider node is
                ' reported and gets no read command, and index_nodo is not advanced, so the
                ' command array stays dense.
                MsgBox("Interval reading of registers too large for the node " & _
                       GruppiRegistri(i).Nodo_Registro.GetByIndex(0) & _
                       " (must be max 125). Consider splitting registers on multiple tables.", MsgBoxStyle.Exclamation)
            Else
                ' Commands grow with Preserve. The response and flag arrays are recreated empty at
                ' each step, so in the end every flag is False and every response is empty.
                ReDim Preserve ModbusReadCommand(index_nodo) 'Ridimensiono il buffer in lettura
                ReDim ModbusRispostaRead(index_nodo) 'Ridimensiono il buffer in lettura
                ReDim F_REQ_MDB_READ(index_nodo) 'Ridimensiono il buffer in lettura
                ModbusReadCommand(index_nodo).Nodo = Tag
                ModbusReadCommand(index_nodo).Funzione = 3
                ' The address is split into high and low byte: 300 gives 1 and 44.
                ModbusReadCommand(index_nodo).IndirizzoH = Int(indirizzoarray / 256)
                ModbusReadCommand(index_nodo).IndirizzoL = Int(indirizzoarray Mod 256)
                ModbusReadCommand(index_nodo).DataH = 0
                ' At most 125 here, so the count fits in a byte and DataH stays 0.
                ModbusReadCommand(index_nodo).DataL = CByte(numeroregistri)


                index_nodo += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Must run after CreaControlliTerminal, since the panel is placed from BarraComandi.Bottom and
    ''' sized from its Height.
    ''' </summary>
    Private Sub CreaControlliUser()

        With Button_Write
            .AutoSize = False
            .Width = KLarghezzaPulsanti
            .Height = KAltezzaPulsanti
            .Text = "WRITE"
            .Tag = "WRITE"
            .ImageScaling = ToolStripItemImageScaling.None
            .BackColor = Color.LightCoral
            .Font = New Font(Font, FontStyle.Bold)
            .Enabled = False
        End With
        ' NOPROG tables get no Write button.
        If Not (TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOPROG") Then
            Me.BarraComandi.Items.Add(Me.Button_Write)
        End If

        With Me
            ' Dimensiono in larghezza il form
            Dim mywidth As Integer = 640 + 40
            .FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
            If TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOPROG" Then
                mywidth -= KLarghezzaPulsanti
            End If
            If TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOREAD" Then
                mywidth -= KLarghezzaPulsanti
            End If
            ' The width is 680 + 30 = 710 pixels, or 540 for NOPROG or NOREAD tables, which lack
            ' one 170-pixel button.
            .Width = mywidth + 30
        End With


        'Carico il pannello sul quale è creata la tabella
        'Dimensioni e posizione
        With Pannello_Registri
            .AutoScroll = True
            .Top = BarraComandi.Bottom
            .Left = 0
            .Size = New Size(Me.ClientSize.Width, Me.ClientSize.Height - BarraComandi.Height - Status_Message.Height)
            .BorderStyle = BorderStyle.Fixed3D
            .Tag = Me.Tag
        End With

        ' F_Setup_Controls is set only after Setup_DataGridView has built the grid, so resizes
        ' during start-up are ignored.
        Controls.Add(Me.Pannello_Registri)

        'Carico la griglia nella quale sono disponibili 2 finestre: R/W e VIEW
        'Disegno della griglia (Prima la configuro e poi la carico nel pannello)
        Call Setup_DataGridView(Pannello_Registri)

        'Variabile a True quando il Form è stato disegnato e posso quindi cominciare il set up di controlli WinForm
        F_Setup_Controls = True

    End Sub

    Private Sub Function_03_04()
        Dim n As Integer

        ' Arms every read command that is not already pending: its response is cleared, the
        ' current port settings are copied in, and its flag is set last. Commands already flagged
        ' are left alone, so a pending request is not restarted. The flag and response arrays must
        ' be as long as ModbusReadCommand; Set_Connessione_User sizes them together.
        If Not ModbusReadCommand Is Nothing Then
            For n = 0 To ModbusReadCommand.Count - 1
                'Valuto se è già stata inviata una richiesta al modulo per il fronte di salita di REQ
                If F_REQ_MDB_READ(n) = False Then
                    ModbusRispostaRead(n) = Nothing
                    ' Porta com
                    ModbusReadCommand(n).PortSettings.CommPort = CommPort

                    ' Speed
                    ModbusReadCommand(n).PortSettings.Bitrate = Bitrate

                    ' Inte frame
                    ModbusReadCommand(n).PortSettings.InterframeDelay = InterFrameDelay

                    ' Timeout
                    ModbusReadCommand(n).PortSettings.TimeOut = TimeOut

                    ' Flag
                    F_REQ_MDB_READ(n) = True

                End If

            Next
        End If


    End Sub
    ' ********************************************************************************************
    Private Sub Prep_Modbus_Write()
        ' Builds one function 06 write per register address that has a non-empty Prog Value cell.
        ' It walks GruppiRegistri, so commands follow node order and then ascending address.
        ' GruppiRegistri must already exist, which means Set_Connessione_User has run. Grid rows
        ' are used as indexes into TabellaRegistri; this holds because Setup_DataGridView adds one
        ' row per table register, in table order.
        Dim CMDIndex As Integer = 0
        Dim n As Integer
        Dim cc As Integer
        Dim RegTag As Object
        Dim RegistroStr As String
        Dim RowIndex As Integer
        Dim AllineamentoBytes As String
        Dim NumBytes As Integer
        Dim UltimoRegistro As Integer
        Dim MyHalfWordVal() As Byte
        Dim ProgNoprogNoread As String
        Dim TipoNumero As String
        Dim Decimali As String
        Dim MaxDecimals As Integer
        Dim StringValues As String
        Dim StringValuesBoL As String
        Dim NumbitReg As Integer
        Dim ValoreInverso As Long
        Dim SegnoHW() As Byte

        ' Azzero i comandi e le risposte in scrittura e in lettura
        ModbusWriteCommand = Nothing
        ModbusRispostaWrite = Nothing

        ' Inizializzo i flag che attivano le comunicazioni Modbus
        F_REQ_MDB_WRITE = Nothing

        CMDIndex = 0
        ' Scansiono tutti i nodi (che sono accorpati per blocchi continui di registri)
        For cc = 0 To GruppiRegistri.Count - 1

            ' Scansiono tutti i registri del gruppo dell'n-esimo registro
            For n = 0 To GruppiRegistri(cc).Nodo_Registro.Count - 1

                ' Variabile per salvare il nodo numerico 
                RegTag = GruppiRegistri(cc).Nodo_Registro.GetByIndex(n)
                ' Variabile per salvare il registro numerico 
                UltimoRegistro = GruppiRegistri(cc).Nodo_Registro.GetKey(n)

                ' Variabile per leggere il registro
                MyHalfWordVal = Nothing
                StringValues = ""
                ' StringValuesBoL is reset once per address, not once per row. BOL rows that share
                ' this address therefore apply their bits one after another to the same value.
                ' MyHalfWordVal is overwritten by every matching row with a non-empty cell, so the
                ' last such row decides what is sent.
                StringValuesBoL = ""

                ' Per ogni nodo e per ogni half-word cerco la rispettiva row
                ' Spazzolo i registri dall'inizio alla fine alla ricerca del fit di Numero-Nodo e Numero registro
                For RowIndex = 0 To DGrid_Registers.Rows.Count - 1
                    ' Se i numeri di registri matchano allora procedo validando i vari casi
                    If RegTag = CInt(TabellaRegistri(Me.Tag).Registri(RowIndex).Nodo) Then
                        'Ricavo il numero del nodo in formato numerico
                        If UltimoRegistro = CInt(TabellaRegistri(Me.Tag).Registri(RowIndex).Indirizzo) Then
                            ' Se l'indirizzo coincide allora è un match e posso intraprendere e controlli
                            ' Acquisisco il valore cella
                            RegistroStr = DGrid_Registers.Item("Register_ProgVal", RowIndex).Value
                            ' Lavoro con la cella solamente se effettivamente c'è un suo valore
                            If Not String.IsNullOrEmpty(RegistroStr) Then

                                RegistroStr = RegistroStr.Trim()

                                ' Acquisizione Parametri del registro 
                                ProgNoprogNoread = TabellaRegistri(Me.Tag).ProgNoprogNoread
                                AllineamentoBytes = TabellaRegistri(Me.Tag).Registri(RowIndex).AllineamentoBytes
                                TipoNumero = TabellaRegistri(Me.Tag).Registri(RowIndex).TipoNumero
                                Decimali = TabellaRegistri(Me.Tag).Registri(RowIndex).Decimali
                                ' Andrà scritto solo se non è in sola lettura
                                If Not ProgNoprogNoread = "NOREAD" Then
                                    ' StringValues is the row's last read value, stored unsigned
                                    ' by SetupValoriGrigliaRead. For NOREAD tables it is not taken
                                    ' from the table, so it stays empty and the byte and bit steps
                                    ' below start from zero.
                                    StringValues = TabellaRegistri(Me.Tag).Registri(RowIndex).ValDecRegistro
                                End If

                                ' BBBB is 4 bytes, BB is 2, and bB, Bb or any other value is 1.
                                If AllineamentoBytes = "BBBB" Then
                                    NumBytes = 4
                                ElseIf AllineamentoBytes = "BB" Then
                                    NumBytes = 2
                                Else
                                    NumBytes = 1
                                End If

                                ' Se il registro formato decimale deve essere castato dal formato stringa al formato intero
                                ' Solo per numeri finiti
                                If TipoNumero = "DEC" Or TipoNumero = "DECS" Then

                                    ' Poiché la stringa è un numero senza virgole (int value), per convertirla in punti decimali
                                    ' e ricavare il numerodi decimali massimi da inviare allo strumento
                                    MaxDecimals = 0

                                    ' Implied decimal digits: D is 1, C is 2, M is 3, DM is 4,
                                    ' anything else is 0. These are the same scales
                                    ' SetupValoriGrigliaRead divides by when showing a value.
                                    If Decimali = "D" Then
                                        MaxDecimals = 1
                                    End If

                                    If Decimali = "C" Then
                                        MaxDecimals = 2
                                    End If

                                    If Decimali = "M" Then
                                        MaxDecimals = 3
                                    End If

                                    If Decimali = "DM" Then
                                        MaxDecimals = 4
                                    End If

                                    If TipoNumero = "DEC" Then
                                        ' Unsigned Value
                                        MyHalfWordVal = DecStringToBytes(RegistroStr, MaxDecimals, NumBytes, False)
                                    Else
                                        ' Signed Value
                                        MyHalfWordVal = DecStringToBytes(RegistroStr, MaxDecimals, NumBytes, True)
                                    End If

                                    ' Se non è configurato allora non tocco la cella
                                    If Not MyHalfWordVal Is Nothing Then
                                        ' A valid value clears any earlier out-of-range colour on
                                        ' the cell.
                                        DGrid_Registers.Item("Register_ProgVal", RowIndex).Style.BackColor = System.Drawing.Color.White

                                        ' Colore bianco sulla cella di editing
                                        If Not DGrid_Registers.EditingControl Is Nothing Then
                                            DGrid_Registers.EditingControl.BackColor = System.Drawing.Color.White
                                        End If

                                        ' Se è una BB ripristino il segno del MSB che potrebbe essere stato cancellato
                                        If MyHalfWordVal.Length = 1 Then
                                            ' Two zero bytes by default, so with an empty
                                            ' StringValues the other byte is zero.
                                            ReDim SegnoHW(1)
                                            If Not String.IsNullOrEmpty(StringValues) Then
                                                SegnoHW = StrDecToBytes(StringValues, 2)
                                            End If

                                            ' ReDim Preserve keeps the entered byte at index 0;
                                            ' index 1 starts at zero.
                                            ReDim Preserve MyHalfWordVal(0 To 1)

                                            ' Aloca lo spazio di memoria dell'MSB
                                            If AllineamentoBytes = "bB" Then
                                                ' bB: the entered byte stays low. The high byte is
                                                ' SegnoHW(1), the upper byte of the two-byte split
                                                ' of StringValues, or zero when that split returned
                                                ' Nothing.
                                                If Not SegnoHW Is Nothing Then
                                                    MyHalfWordVal(1) = SegnoHW(1)
                                                Else
                                                    MyHalfWordVal(1) = 0
                                                End If

                                            End If

                                            If AllineamentoBytes = "Bb" Then
                                                ' Bb: the entered byte moves to the high byte, and
                                                ' the low byte becomes SegnoHW(0), or zero when the
                                                ' split returned Nothing.
                                                MyHalfWordVal(1) = MyHalfWordVal(0)
                                                If Not SegnoHW Is Nothing Then
                                                    MyHalfWordVal(0) = SegnoHW(0)
                                                Else
                                                    MyHalfWordVal(0) = 0
                                                End If

                                            End If

                                        End If

                                    Else
                                        ' Only an out-of-range value is marked salmon. Rejected
                                        ' characters leave the colour as it is, and the address is
                                        ' not written unless a later matching row yields a value.
                                        If F_Out_Of_Range Then
                                            DGrid_Registers.Item("Register_ProgVal", RowIndex).Style.BackColor = System.Drawing.Color.LightSalmon
                                            If Not DGrid_Registers.EditingControl Is Nothing Then
                                                DGrid_Registers.EditingControl.BackColor = System.Drawing.Color.LightSalmon
                                            End If
                                            MyHalfWordVal = Nothing
                                        End If
                                    End If

                                End If

                                ' Se il tipo numero è un Binary on-off devo estrarre il valore prog dal registro
                                If TipoNumero = "BOL" Then
                                    ' The first BOL row of an address starts from the last read
                                    ' value, or from 0 when none is stored.
                                    If String.IsNullOrEmpty(StringValuesBoL) Then
                                        StringValuesBoL = StringValues
                                        If String.IsNullOrEmpty(StringValuesBoL) Then
                                            StringValuesBoL = "0"
                                        End If
                                    End If

                                    NumbitReg = TabellaRegistri(Me.Tag).Registri(RowIndex).NumeroBit
                                    ' Se è presente un solo bit calcolo la stringa di sostituzione
                                    If RegistroStr = "1" Then
                                        ' Setting a bit ORs in 2^NumbitReg: 0 with bit 3 becomes
                                        ' 8.
                                        StringValuesBoL = CLng(StringValuesBoL) Or CLng(2 ^ NumbitReg)
                                    Else
                                        ' The mask has every bit of the register width set except
                                        ' NumbitReg. For 2 bytes and bit 3 it is 65535 - 8 =
                                        ' 65527, so a stored 13 becomes 5.
                                        ValoreInverso = ((256 ^ NumBytes) - 1) - (2 ^ NumbitReg)
                                        StringValuesBoL = CLng(StringValuesBoL) And ValoreInverso
                                    End If

                                    ' Converte la stringa
                                    MyHalfWordVal = DecStringToBytes(StringValuesBoL, 0, NumBytes, False)

                                    ' Se è a due bytes verifica
                                    If MyHalfWordVal.Length = 1 Then
                                        ReDim SegnoHW(1)
                                        If Not String.IsNullOrEmpty(StringValues) Then
                                            SegnoHW = StrDecToBytes(StringValues, 2)
                                        End If

                                        ReDim Preserve MyHalfWordVal(0 To 1)

                                        ' Aloca lo spazio di memoria dell'MSB
                                        If AllineamentoBytes = "bB" Then
                                            If Not SegnoHW Is Nothing Then
                                                MyHalfWordVal(1) = SegnoHW(1)
                                            Else
                                                MyHalfWordVal(1) = 0
                                            End If

                                        End If

                                        If AllineamentoBytes = "Bb" Then
                                            MyHalfWordVal(1) = MyHalfWordVal(0)
                                            If Not SegnoHW Is Nothing Then
                                                MyHalfWordVal(0) = SegnoHW(0)
                                            Else
                                                MyHalfWordVal(0) = 0
                                            End If

                                        End If

                                    End If

                                End If

                            End If
                        End If
                    End If
                Next

                'Se la matrice che conterrà le half word contiene 4 valori allora è un registro a 32 bit da inviare in due registri
                If Not (MyHalfWordVal Is Nothing) Then
                    ' Se il registro è composto da due half-words allora lo invio in due registri
                    If MyHalfWordVal.Length = 4 Then

                        '2 Bytes
                        ReDim Preserve ModbusWriteCommand(CMDIndex)
                        ' The command, response and request-flag arrays grow together, so one
                        ' index always addresses a command, its response slot and its flag.
                        ReDim Preserve ModbusRispostaWrite(CMDIndex)
                        ReDim Preserve F_REQ_MDB_WRITE(CMDIndex)

                        ' A four-byte value becomes two function 06 writes: bytes 3 and 2 (the
                        ' high word) go to this address, then bytes 1 and 0 go to the next one.
                        ' Example: 70000 = 0x00011170 writes 0x0001 here and 0x1170 at address +
                        ' 1. This is the same high-word-first order SetupValoriGrigliaRead uses to
                        ' rebuild BBBB values. CByte throws OverflowException for a node above
                        ' 255.
                        ModbusWriteCommand(CMDIndex).Nodo = CByte(RegTag)
                        ModbusWriteCommand(CMDIndex).Funzione = 6
                        ModbusWriteCommand(CMDIndex).IndirizzoH = Int(UltimoRegistro / 256)
                        ModbusWriteCommand(CMDIndex).IndirizzoL = Int(UltimoRegistro Mod 256)
                        ModbusWriteCommand(CMDIndex).DataH = MyHalfWordVal(3)
                        ModbusWriteCommand(CMDIndex).DataL = MyHalfWordVal(2)

                        CMDIndex += 1
                        ' The low word goes to the following register, which Set_Connessione_User
                        ' already counted in MaxAddress for 32-bit registers.
                        UltimoRegistro += 1

                    End If

                    'Recupera dalla tabella l'indirizzo del registro in formato Array di Byte estratto dall'Integer
                    ReDim Preserve ModbusWriteCommand(CMDIndex)
                    ReDim Preserve ModbusRispostaWrite(CMDIndex)
                    ReDim Preserve F_REQ_MDB_WRITE(CMDIndex)

                    ModbusWriteCommand(CMDIndex).Nodo = CByte(RegTag)
                    ModbusWriteCommand(CMDIndex).Funzione = 6
                    ModbusWriteCommand(CMDIndex).IndirizzoH = Int(UltimoRegistro / 256)
                    ModbusWriteCommand(CMDIndex).IndirizzoL = Int(UltimoRegistro Mod 256)
                    ModbusWriteCommand(CMDIndex).DataH = MyHalfWordVal(1)
                    ModbusWriteCommand(CMDIndex).DataL = MyHalfWordVal(0)

                    CMDIndex += 1
                End If
            Next
        Next

    End Sub

    ' *********************************************************************************************
    Private Function DecStringToBytes(ByVal Stringa As String, ByVal MaxDecimals As Integer, ByVal NumBytes As Integer, ByVal Signed As Boolean) As Array
        ' *********************************************************************************************
        ' Name: DecStringToBytes
        ' Description: 
        '       Conversione di una stringa in un valore intero da scrivere in un registro
        ' 
        ' Accepts:
        '       Stringa : stringa da convertire in bytes rappresentanti l'intero senza punti decimali
        '       MaxDecimals: numero massimo di decimali da rappresentare nell'interpretazione string
        '       da convertire in formato decimale
        '       NumBytes: numero di bytes della rappresentazione del registro. Se la rappresentazione è
        '       unsigned il rappresentabile sarà da zero a (256^NumBytes) -1
        '       Signed = True: Se la variabile è signed allora si consente il segno meno.
        '       Il valore rappresentabile sarà pertanto tra -(2^(8*NumBytes-1)) e (2^(8*NumBytes-1)) -1
        'Returns: array integer value in bytes

        Dim NPunti As Integer
        ' Returns Nothing in two cases, told apart by F_Out_Of_Range: a rejected character leaves
        ' the flag False, while a parsed value outside the range sets it True. A valid result
        ' comes from StrDecToBytes, least significant byte first.
        Dim TestStringa As String
        Dim ParteIntera As String
        Dim ParteDecimale As String
        Dim MaxVal As Double
        Dim MinVal As Double
        Dim ValNum As Double
        Dim FoundWrongChar As Boolean = False
        Dim IndexPuntiDecimali As Integer


        DecStringToBytes = Nothing

        ' Reset on every call, so the caller sees only this conversion's outcome.
        F_Out_Of_Range = False

        ' Verifica separatore decimale
        Stringa = Stringa.Replace(",", ".")
        ' Controllo se è una stringa senza spazi e senza errori di punti decimali (no virgole)
        NPunti = 0
        ' Commas were already turned into dots, so "1,5" and "1.5" read alike. Only digits, one
        ' dot and, for signed registers, a minus in first position pass this scan.
        For IndexPuntiDecimali = 1 To Len(Stringa)
            TestStringa = Mid(Stringa, IndexPuntiDecimali, 1)
            Select Case TestStringa
                ' Se è un numero negativo allora può essere mantenuto se il registro non è signed (unsigned int)
                Case "-"
                    ' Consento l'immissione del segno meno all'inizio della stringa solamente
                    If Not Signed Or IndexPuntiDecimali > 1 Then
                        FoundWrongChar = True
                        Exit For
                    End If
                    ' Se il registro non è signed verrà invalidato or il segno meno è ammissibile solamente alla prima posizione 
                Case "."
                    ' Consento l'immissione di un solo punto decimale
                    If NPunti > 0 Then
                        FoundWrongChar = True
                        Exit For
                    End If
                    NPunti += 1
                ' String comparison: anything sorting before "0" or after "9", spaces included, is
                ' rejected.
                Case Is < "0"
                    FoundWrongChar = True
                    Exit For
                Case Is > "9"
                    FoundWrongChar = True
                    Exit For
            End Select
        Next

        If Not FoundWrongChar Then
            ParteIntera = ""
            ParteDecimale = ""

            ' Se il numero è nella forma dXX---dYY allora siamo in presenza di punti decimali
            If Stringa.Contains(".") Then
                ' Split at the dot: "12.3" gives "12" and "3", and ".5" gives "" and "5".
                ParteIntera = Mid(Stringa, 1, InStr(Stringa, ".") - 1).Trim
                ParteDecimale = Mid(Stringa, InStr(Stringa, ".") + 1).Trim
            Else
                ' Se è il numero è intero
                ParteIntera = Stringa
            End If

            'Riempimento parte decimale con zero a destra
            Do While Len(ParteDecimale) < MaxDecimals
                ' The fraction is padded to MaxDecimals digits, so with 2 decimals "12.3" becomes
                ' 1230 and "7" becomes 700.
                ParteDecimale &= "0"
            Loop

            ' Trimming della parte decimale da eventuali decimali
            If Len(ParteDecimale) > MaxDecimals Then
                ' Extra digits are cut, not rounded: "1.239" with 2 decimals becomes 123.
                ParteDecimale = Mid(ParteDecimale, 1, MaxDecimals)
            End If

            ' Assemblaggio della stringa con trimming precedente
            Stringa = ParteIntera & ParteDecimale

            ' Calcolo dei limiti in base al parametro signed
            If Signed Then
                ' One signed byte allows -128 to 127.
                MaxVal = (2 ^ (8 * NumBytes - 1)) - 1
                MinVal = -(2 ^ (8 * NumBytes - 1))
            Else
                ' Unsigned range is 0 to 255 for one byte and 0 to 65535 for two.
                MaxVal = (256 ^ NumBytes) - 1
                MinVal = 0
            End If

            ValNum = CDbl(Stringa)

            ' Calcolo se fuori range
            If ValNum < MinVal Or ValNum > MaxVal Then
                F_Out_Of_Range = True
            Else
                DecStringToBytes = StrDecToBytes(Stringa, NumBytes)
            End If

        End If

        Exit Function

    End Function

    ' ********************************************************************************************
    Public Function StrDecToBytes(ByVal SignedValue As String, ByVal BytesLenght As Byte) As Array
        ' *********************************************************************************************
        ' Name: StrDecToBytes
        ' Description: 
        '       Calcolo dei bytes associati alla rappresentazione intera di un registro signed decimal
        ' 
        ' Accepts:
        '       SignedValue : valore intero (signed o unsigned) da trasformare
        '       BytesLenght:  numero di bytes per la rappresentazione
        ' Returns: array integer value in bytes

        Dim MsbString As String
        ' Splits an integer string into BytesLenght bytes, least significant first, using two's
        ' complement for negatives. Returns Nothing when the value does not fit.
        Dim ValueDec As Long
        Dim MyBytes() As Byte
        Dim i As Integer

        StrDecToBytes = Nothing
        ' Calcolo del valore binario

        MsbString = Mid(SignedValue, 1, 1)
        ValueDec = CLng(SignedValue)
        If MsbString = "-" Then
            ' Example: -5 in 2 bytes becomes -5 + 65536 = 65531, split as 0xFB, 0xFF.
            ValueDec = ValueDec + 256 ^ BytesLenght
        End If

        ' 300 fits in 2 bytes as 0x2C, 0x01; with 1 byte the result is Nothing.
        If ValueDec < 256 ^ BytesLenght Then
            ReDim MyBytes(0 To BytesLenght - 1)

            For i = 0 To BytesLenght - 1
                MyBytes(i) = CByte(ValueDec Mod 256)
                ' Int drops the fraction, so this is integer division for the non-negative values
                ' that reach it.
                ValueDec = Int(ValueDec / 256)
            Next

            StrDecToBytes = MyBytes
        End If

        Return StrDecToBytes

    End Function


    ' ************************************************************************************************************************************************************************
    Private Sub Function_06()
        ' *********************************************************************************************
        ' Name: Function_06
        ' Description: 
        '       Procedure per scrivere un registro
        ' 
        ' Accepts:
        '       Nulla
        '       Nulla
        ' Returns: Niente

        Dim i As Integer

        ' Same arming as Function_03_04, applied to the write commands. Settings are copied at arm
        ' time, so a port or bitrate change applies to the next request armed.
        If Not ModbusWriteCommand Is Nothing Then
            For i = 0 To ModbusWriteCommand.Count - 1
                'Valuto se è già stata inviata una richiesta al modulo per il fronte di salita di REQ
                If F_REQ_MDB_WRITE(i) = False Then
                    ModbusRispostaWrite(i) = Nothing
                    ' Porta com
                    ModbusWriteCommand(i).PortSettings.CommPort = CommPort

                    ' Speed
                    ModbusWriteCommand(i).PortSettings.Bitrate = Bitrate

                    ' Inte frame
                    ModbusWriteCommand(i).PortSettings.InterframeDelay = InterFrameDelay

                    ' Timeout
                    ModbusWriteCommand(i).PortSettings.TimeOut = TimeOut

                    ' Flag
                    F_REQ_MDB_WRITE(i) = True
                End If
            Next
        End If

    End Sub
    '*******************************************************************************************************************************************************************************
    Public Function AeroIsMessingWithUs() As Boolean
        Dim er As Boolean = False
        Try

            ' True only outside the debugger, with a Fixed3D or FixedToolWindow border, on Windows
            ' major version 6 or later, and with DWM composition on. Any exception, such as
            ' dwmapi.dll being absent, yields False.
            If Not System.Diagnostics.Debugger.IsAttached Then
                If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D Then
                    If Environment.OSVersion.Version.Major >= 6 AndAlso DwmIsCompositionEnabled() Then
                        er = True
                    End If
                End If
                If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow Then
                    If Environment.OSVersion.Version.Major >= 6 AndAlso DwmIsCompositionEnabled() Then
                        er = True
                    End If
                End If
            End If

        Catch
        End Try
        Return er
    End Function

    Public Function MyWindowHeight() As Integer
        Dim MyHeight As Integer

        MyHeight = Me.Height
        If AeroIsMessingWithUs() Then
            ' Adds 10 pixels of height under DWM composition.
            MyHeight += 10
        End If

        Return MyHeight
    End Function

    Public Function MyWindowY() As Integer
        Dim MyPos As New Point
        MyPos = Me.Location
        If AeroIsMessingWithUs() Then
            ' Moves 5 pixels up under DWM composition.
            MyPos.Y -= 5
        End If

        Return MyPos.Y
    End Function
    '****************************************************************************************************************************************************************************************************************************************************************
    '
    'PRocedura per il setup della griglia di visualizzazione dei registri
    '
    '****************************************************************************************************************************************************************************************************************************************************************
    Private Function Setup_DataGridView(ByRef Container As Control) As Boolean
        '
        Dim celleVisibili As Short

        ' Pulisce il contenitore
        Container.Controls.Clear()

        'Instanzio il controllo in memoria
        Me.DGrid_Registers = New MyDGV
        ' Builds a new grid for the table selected by Me.Tag. Columns 0 to 3 are always Node,
        ' Address, description and Unit, added in that order.
        DGrid_Registers.Tag = Me.Tag

        AddHandler Me.DGrid_Registers.EditingControlShowing, AddressOf DGrid_Registers_EditingControlShowing

        ' Font che caratterizzerà i numeri nella griglia
        Dim myFont As New Font("Courier New", 8)

        With Me.DGrid_Registers

            .MultiSelect = False

            ' Colore che abbiamo scelto x il nostro header
            Dim mycolor As System.Drawing.Color = System.Drawing.Color.LightGray

            ' Tiene questa opzione disattivata obbligatoriamente per cambiare colore all'header
            .EnableHeadersVisualStyles = False
            ' Cambiamo il colore dell'header
            .ColumnHeadersDefaultCellStyle.BackColor = mycolor

            If .ColumnCount = 0 Then
                ' Colonna 0 è Node_Number -----------------------------------------------------------------------------------------------------------------------------
                .Columns.Add("Node_Number", "Node")
            End If

            Try
                ' Cambia il font ai numeri contenuti nella griglia
                .Columns(0).DefaultCellStyle.Font = myFont
                ' Impedisce il riordinamento della tabella al click sull'header
                .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(0).HeaderCell.ToolTipText = "Node Number"

            Finally
            End Try

            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            If .ColumnCount = 1 Then

                ' Colonna 1 è Register_Address -----------------------------------------------------------------------------------------------------------------------------
                .Columns.Add("Register_Address", "Address")
            End If
            Try
                ' Cambia il font ai numeri contenuti nella griglia
                .Columns(1).DefaultCellStyle.Font = myFont
                ' Rende la cella ReadOnly
                .Columns(1).ReadOnly = True
                ' Impedisce il riordinamento della tabella al click sull'header
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(1).HeaderCell.ToolTipText = "Addresses of Registers"

            Finally
            End Try
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


            If .ColumnCount = 2 Then
                ' Colonna 2 è Register_Description -----------------------------------------------------------------------------------------------------------------------------
                .Columns.Add("Register_Description", "Register Desc")
            End If

            Try
                .Columns(2).DefaultCellStyle.Font = myFont
                ' Rende la cella ReadOnly
                .Columns(2).ReadOnly = True
                ' Impedisce il riordinamento della tabella al click sull'header
                .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(2).HeaderCell.ToolTipText = "Register Description"

            Finally
            End Try
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            If .ColumnCount = 3 Then
                ' Colonna 3 è Unita di Misura -----------------------------------------------------------------------------------------------------------------------------
                .Columns.Add("Unit_Description", "Unit")
            End If
            Try
                .Columns(3).DefaultCellStyle.Font = myFont
                ' Rende la cella ReadOnly
                .Columns(3).ReadOnly = True
                ' Impedisce il riordinamento della tabella al click sull'header
                .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
                ' Cambio il tooltip del header
                .Columns(3).HeaderCell.ToolTipText = "Unit of Measure"

            Finally
            End Try
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            If .ColumnCount = 4 Then
                ' Colonna 4 è Register_Val -----------------------------------------------------------------------------------------------------------------------------
                If Not TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOREAD" Then
                    ' Column 4 is Read Value for every readable table; only a NOREAD table puts
                    ' Prog Value there instead.
                    .Columns.Add("Register_ReadVal", "Read Value")
                    .Columns(4).HeaderCell.ToolTipText = "Reading Values"
                    .Columns(4).ReadOnly = True

                ElseIf Not TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOPROG" Then
                    .Columns.Add("Register_ProgVal", "Prog Value")
                    .Columns(4).HeaderCell.ToolTipText = "Values to be written"
                    .Columns(4).ReadOnly = True
                    ' F_EXIST_WR records that a Prog Value column exists; other methods check it
                    ' before using that column by name.
                    F_EXIST_WR = True

                End If
            End If

            Try
                .Columns(4).DefaultCellStyle.Font = myFont
                ' Impedisce il riordinamento della tabella al click sull'header
                .Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable

            Finally
            End Try
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            ' Column 5 is Prog Value only when the table is not NOPROG and column 4 is not already
            ' Prog Value, so there is at most one such column.
            If .ColumnCount = 5 And Not TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOPROG" And Not F_EXIST_WR Then
                ' Colonna 5 è la progressiva -----------------------------------------------------------------------------------------------------------------------------
                .Columns.Add("Register_ProgVal", "Prog Value")
                Try
                    .Columns(5).DefaultCellStyle.Font = myFont
                    ' Impedisce il riordinamento della tabella al click sull'header
                    .Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable
                    ' Cambio il tooltip del header
                    .Columns(5).HeaderCell.ToolTipText = "Values to be written"
                    .Columns(5).ReadOnly = True
                    F_EXIST_WR = True

                Finally
                End Try
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            'Setup delle dimensioni e ancoraggio della lista
            .Top = 0
            .Left = 0
            .Width = Container.ClientSize.Width
            .Dock = DockStyle.Top
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .ScrollBars = ScrollBars.Both
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .RowTemplate.Height = 16 ' Default stava a 22 dim alta quanto simbolo circoletto verde
            .RowHeadersVisible = False
            .Columns(0).Width = 34
            .Columns(1).Width = 59
            celleVisibili = .Columns.Count
            If celleVisibili = 5 Then
                .Columns(2).Width = 298
                .Columns(3).Width = 42
                .Columns(4).Width = 85
            End If
            If celleVisibili = 6 Then
                .Columns(2).Width = 382
                .Columns(3).Width = 42
                .Columns(4).Width = 85
            End If


            'Carico la griglia all'interno dell'oggetto contenitore
            Container.Controls.Add(Me.DGrid_Registers)

            ' Carica inizialmente la tabella
            Dim myRowIndex As Integer
            Dim myRowHeight As Integer
            Dim mycolIndex As Integer
            Dim temp_registro As RegistroMDB

            myRowIndex = 0
            myRowHeight = 18

            For mycolIndex = 0 To TabellaRegistri(Me.Tag).Registri.Count - 1
                temp_registro = TabellaRegistri(Me.Tag).Registri(mycolIndex)

                ' One row per table register, in table order; other methods index TabellaRegistri
                ' by grid row and rely on this.
                .Rows.Add()
                ' Salva la referenza al mio file .xml della configurazione modbus
                .Rows(mycolIndex).Tag = mycolIndex

                ' Setta il font per il valore del registro
                .RowsDefaultCellStyle.Font = myFont
                .Rows(myRowIndex).Height = myRowHeight

                'Intesta le colonne alla lista dei devices per poterle riconoscere anche quando vengono riordinate cliccando sulla loro intestazione
                .Item("Node_Number", mycolIndex).Value = temp_registro.Nodo

                .Item("Register_Address", mycolIndex).Value = temp_registro.Indirizzo
                If Not String.IsNullOrEmpty(temp_registro.NumeroBit) Then
                    ' Bit registers show as address.bit, for example 40.3.
                    .Item("Register_Address", mycolIndex).Value = .Item("Register_Address", mycolIndex).Value & "." & temp_registro.NumeroBit
                End If

                .Item("Register_Description", mycolIndex).Value = temp_registro.Descrizione
                .Item("Unit_Description", mycolIndex).Value = temp_registro.UnitaMisura

                'La seconda colonna pu'ò essere disabilitata qualora non si voglia scrivere alcun valore modbus
                ' Se il valore è solo in lettura allora setta come read only la cella del write-value
                If Not TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOPROG" And TabellaRegistri(Me.Tag).Registri(mycolIndex).Permesso = "RO" Then
                    ' Prog Value exists only for tables that are not NOPROG, so this check also
                    ' guards the lookup by name. RO rows are locked and grey.
                    .Item("Register_ProgVal", mycolIndex).ReadOnly = True
                    .Item("Register_ProgVal", mycolIndex).Style.BackColor = Color.LightGray
                End If

            Next

            'Imposto la dimensione della lista
            .Height = Container.ClientSize.Height

        End With

        'Ritorno TRUE se la configurazione della tabella è andata a buon fine
        Setup_DataGridView = True

    End Function

    ''' <summary>
    ''' Greys the Read Value column and returns 1 when there is no read response or the device is
    ''' disconnected. Otherwise the grid is left as it is and 0 is returned. NOREAD tables have no
    ''' Read Value column, so the greying is skipped for them.
    ''' </summary>
    Public Function TestDecoloraGriglia(ByRef griglia As MyDGV) As Integer
        ' ***************************************************************************************
        ' *** Funzione che decolora la griglia ed il suo contenuto
        ' ***************************************************************************************

        Dim RigaSelezionata As Short
        Dim myrowIndex As Integer

        TestDecoloraGriglia = False

        RigaSelezionata = False

        'Memorizza lo stato della casella che contiene l'ultima riga vista nella griglia
        If griglia.FirstDisplayedScrollingRowIndex >= 0 Then
            RigaSelezionata = griglia.FirstDisplayedScrollingRowIndex
        End If
        'Decolora solo se non ci sono risposte in lettura o il dispositivo non è connesso
        If ModbusRispostaRead Is Nothing Or Not F_Device_Connesso Then
            'Quando la lettura avviene su un oggetto non valido, allora la procedura esce sbiancando 
            'le conferme e disabilitando la scrittura

            If Not griglia.IsDisposed Then
                Try
                    If Not TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOREAD" Then
                        For myrowIndex = 0 To TabellaRegistri(Me.Tag).Registri.Count - 1
                            griglia.Item("Register_ReadVal", myrowIndex).Style.BackColor = System.Drawing.Color.White 'Colora la cella di sfondo bianco
                            griglia.Item("Register_ReadVal", myrowIndex).Style.ForeColor = System.Drawing.Color.LightGray 'Colora il testo di color grigio
                        Next
                        ' Lets the grid repaint before restoring the first visible row saved
                        ' above.
                        My.Application.DoEvents()
                        griglia.FirstDisplayedScrollingRowIndex = RigaSelezionata
                    End If

                Catch ex As Exception

                End Try
            End If
            TestDecoloraGriglia = 1

        End If
        Return TestDecoloraGriglia
    End Function

    ''' <summary>
    ''' Fills the Read Value column from ModbusRispostaRead. Returns 1 after a full pass and -1 when
    ''' the product, model or version read differs from the expected one. Returns 0 when a matched
    ''' response has no buffer, when a 32-bit pair is incomplete, or for NOREAD tables. A missing
    ''' response array or an exception in a row stops polling and also returns 0.
    ''' </summary>
    Public Function SetupValoriGrigliaRead(ByRef griglia As MyDGV) As Integer
        ' ***************************************************************************************
        ' *** Funzione che carica il contenuto della stringa nella relativa casella della griglia
        ' ***************************************************************************************
        Dim Nodo As Integer 'Numero del nodo
        Dim Registro As Integer 'Numero del registro
        Dim Bit As String 'Numero del bit
        Dim Allineamento_Bytes As String
        Dim TipoNumero As String
        Dim Decimali As String
        Dim STRING_IDR As String
        Dim FoundVal As Boolean
        Dim Val_register_rx As Double
        Dim RigaSelezionata As Short

        Dim RowIndex As Integer

        If TabellaRegistri(Me.Tag).ProgNoprogNoread = "NOREAD" Then
            Return False
        End If

        Dim mystrsenzapunto As String
        Dim segno_al_bit As Integer
        Dim NumBytes As Integer
        Dim cc As Integer

        RigaSelezionata = False

        'Memorizza lo stato della casella che contiene l'ultima riga vista nella griglia
        If griglia.FirstDisplayedScrollingRowIndex >= 0 Then
            RigaSelezionata = griglia.FirstDisplayedScrollingRowIndex
        End If

        'Spazzolo tutti gli ascensori della griglia
        For Each c As Object In griglia.Controls
            If c.GetType Is GetType(VScrollBar) Then
                Dim barra As VScrollBar = c
                If barra.Visible Then
                End If
            End If
        Next

        ' Has an effect only when there is no read response or the device is disconnected.
        TestDecoloraGriglia(griglia)

        For RowIndex = 0 To TabellaRegistri(Me.Tag).Registri.Count - 1

            Nodo = TabellaRegistri(Me.Tag).Registri(RowIndex).Nodo 'Numero di flowcode dell'impianto associato
            Registro = TabellaRegistri(Me.Tag).Registri(RowIndex).Indirizzo
            Bit = TabellaRegistri(Me.Tag).Registri(RowIndex).NumeroBit 'Ricavo le informazioni riguardanti il registro (pagina di appartenenza, registro, descrizione, unità di misura)
            Allineamento_Bytes = TabellaRegistri(Me.Tag).Registri(RowIndex).AllineamentoBytes
            TipoNumero = TabellaRegistri(Me.Tag).Registri(RowIndex).TipoNumero
            Decimali = TabellaRegistri(Me.Tag).Registri(RowIndex).Decimali
            STRING_IDR = TabellaRegistri(Me.Tag).Registri(RowIndex).IDRegistro 'Ricavo le informazioni riguardanti il registro (pagina di appartenenza, registro, descrizione, unità di misura)
            NumBytes = 0
            FoundVal = False
            mystrsenzapunto = ""

            Try
                If ModbusRispostaRead Is Nothing Then
                    GoTo Disconnessione
                End If

                ' For each row, the first response of its node that either contains the register
                ' or reports an error decides the row; later responses are not examined.
                For cc = 0 To ModbusRispostaRead.Count - 1

                    ' Default
                    FoundVal = False
                    mystrsenzapunto = ""

                    ' Forza e controlla, se i dati decodificati dalla USB corrispondono allo strumento selezionato sulla lista dei registri a combinazione VIEW, allora è possibile caricare i dati nel database 
                    If ModbusRispostaRead(cc).F_RispOK = True Then

                        'Valuto se il nodo che mi ha inviato il array è quello richiesto
                        If ModbusRispostaRead(cc).Nodo = Nodo Then
                            'Valuto se il registro è tra quelli richiesti
                            If ModbusRispostaRead(cc).BufferMDBRx Is Nothing Then
                                SetupValoriGrigliaRead = 0
                                Exit Function
                            End If

                            For c = 0 To ModbusRispostaRead(cc).BufferMDBRx.Count - 1
                                'Valuto se il registro è tra quelli richiesti
                                If ModbusRispostaRead(cc).BufferMDBRx(c).Registro = Registro Then

                                    Val_register_rx = 0

                                    If Allineamento_Bytes = "bB" Then
                                        NumBytes = 1
                                        ' bB keeps the low byte: 0x12AB gives 171.
                                        Val_register_rx = ModbusRispostaRead(cc).BufferMDBRx(c).Valore And &HFF
                                    End If

                                    If Allineamento_Bytes = "Bb" Then
                                        NumBytes = 1
                                        ' Bb keeps the high byte: 0x12AB gives 18.
                                        Val_register_rx = (ModbusRispostaRead(cc).BufferMDBRx(c).Valore And &HFF00) / 256
                                    End If

                                    If Allineamento_Bytes = "BB" Then
                                        NumBytes = 2
                                        Val_register_rx = ModbusRispostaRead(cc).BufferMDBRx(c).Valore
                                    End If

                                    If Allineamento_Bytes = "BBBB" Then
                                        NumBytes = 4
                                        ' BBBB treats this register as the high word and the next
                                        ' buffer entry as the low word: 0x0001 and 0x1170 give
                                        ' 65536 + 4464 = 70000.
                                        Val_register_rx = ModbusRispostaRead(cc).BufferMDBRx(c).Valore * 65536.0
                                        ' Controllo se la coppia esiste nella risposta
                                        If Not ModbusRispostaRead(cc).BufferMDBRx(c + 1).Registro = Registro + 1 Then
                                            ' A 32-bit row needs Registro + 1 right after it in
                                            ' the buffer. Otherwise -ERR- is stored as the row's
                                            ' display value and the whole pass stops with 0.
                                            mystrsenzapunto = "-ERR-"
                                            TabellaRegistri(Me.Tag).Registri(RowIndex).DisplayValReg = mystrsenzapunto
                                            Exit Function
                                        End If
                                        Val_register_rx += ModbusRispostaRead(cc).BufferMDBRx(c + 1).Valore
                                    End If

                                    ' Salva nel buffer il valore convertito in intero unsigned 
                                    ' Se si è interessati alla rappresentazione signed allora modifico a posteriori
                                    TabellaRegistri(Me.Tag).Registri(RowIndex).ValDecRegistro = Str(Val_register_rx).Trim


                                    ' ValDecRegistro keeps the unsigned value even for DECS rows,
                                    ' because Prep_Modbus_Write reuses it as raw register content.
                                    mystrsenzapunto = Str(Val_register_rx).Trim

                                    ' Se il valore è DEC signed allora lo converto di conseguenza
                                    If TipoNumero = "DECS" Then
                                        If NumBytes = 1 Then
                                            ' Two's complement by width: 200 in one byte shows
                                            ' -56, and 65535 in two bytes shows -1.
                                            If Val_register_rx > 127 Then
                                                Val_register_rx -= 256
                                            End If
                                        End If
                                        If NumBytes = 2 Then
                                            If Val_register_rx > 32767 Then
                                                Val_register_rx -= 65536
                                            End If
                                        End If

                                        If NumBytes = 4 Then
                                            If Val_register_rx > 2147483647 Then
                                                Val_register_rx -= 4294967296
                                            End If
                                        End If

                                        mystrsenzapunto = Str(Val_register_rx).Trim
                                    End If

                                    If TipoNumero = "DEC" Or TipoNumero = "DECS" Then
                                        ' Identity rows are compared as raw integer text, before
                                        ' decimal formatting. A mismatch stops the pass with -1
                                        ' and leaves later rows unrefreshed. A match sets the
                                        ' matching flag.
                                        If UCase(STRING_IDR).Trim = "PRODOTTO" Then
                                            If Not mystrsenzapunto = PRODOTTO Then
                                                MsgBox("PRODUCT ERROR: device is BY" & mystrsenzapunto & _
                                                       " (expected BY" & PRODOTTO & ").", MsgBoxStyle.Critical)
                                                SetupValoriGrigliaRead = -1
                                                Exit Function
                                            Else
                                                F_PROD_OK = True
                                            End If
                                        End If
                                        If UCase(STRING_IDR).Trim = "TIPOSTRUM" Then
                                            If Not mystrsenzapunto = MODELLO Then
                                                MsgBox("MODEL ERROR: type is " & mystrsenzapunto & _
                                                       " (expected BY" & MODELLO & ").", MsgBoxStyle.Critical)
                                                SetupValoriGrigliaRead = -1
                                                Exit Function
                                            Else
                                                F_MOD_OK = True
                                            End If
                                        End If

                                        If UCase(STRING_IDR).Trim = "VERSIONE" Then
                                            If Not mystrsenzapunto = VERSIONE Then
                                                MsgBox("VERSION ERROR: type is " & mystrsenzapunto & _
                                                       " (expected BY" & VERSIONE & ").", MsgBoxStyle.Critical)
                                                SetupValoriGrigliaRead = -1
                                                Exit Function
                                            Else
                                                F_VER_OK = True
                                            End If
                                        End If

                                        ' Se IDR serve per le write
                                        F_ABILITA_WR = False
                                        ' Recomputed on every DEC or DECS row, so writing becomes
                                        ' possible only once the product, model and version rows
                                        ' have all matched.
                                        If F_PROD_OK And F_MOD_OK And F_VER_OK Then
                                            F_ABILITA_WR = True
                                        End If

                                        griglia.Item("Register_ReadVal", RowIndex).Style.BackColor = System.Drawing.Color.White 'Colora la cella di sfondo bianco
                                        ' Formattazione del valore
                                        If Decimali = "N" Then
                                            mystrsenzapunto = Format(Val_register_rx, "##########0")
                                        End If
                                        ' Raw 1234 shows as 123.4 with D, 12.34 with C and 1.234
                                        ' with M. Any other Decimali value keeps the raw integer
                                        ' text.
                                        If Decimali = "D" Then
                                            mystrsenzapunto = Format(Val_register_rx / 10, "#########0.0")
                                        End If
                                        If Decimali = "C" Then
                                            mystrsenzapunto = Format(Val_register_rx / 100, "########0.00")
                                        End If
                                        If Decimali = "M" Then
                                            mystrsenzapunto = Format(Val_register_rx / 1000, "#######0.000")
                                        End If
                                        If Decimali = "DM" Then
                                            mystrsenzapunto = Format(Val_register_rx / 10000, "######0.0000")
                                        End If

                                        ' Format follows the current culture, which may use a
                                        ' comma; the grid always shows a dot, which
                                        ' DecStringToBytes also accepts.
                                        mystrsenzapunto = mystrsenzapunto.Replace(",", ".")
                                        FoundVal = True
                                    End If

                                    If TipoNumero = "HEX" Then
                                        griglia.Item("Register_ReadVal", RowIndex).Style.BackColor = System.Drawing.Color.White 'Colora la cella di sfondo bianco
                                        ' HEX shows no leading zeros: 255 shows as FF.
                                        mystrsenzapunto = Hex(Val_register_rx).Trim
                                        FoundVal = True
                                    End If

                                    If TipoNumero = "BIN" Then
                                        griglia.Item("Register_ReadVal", RowIndex).Style.BackColor = System.Drawing.Color.White 'Colora la cella di sfondo bianco
                                        mystrsenzapunto = DecToBinString(Val_register_rx, NumBytes).Trim
                                        FoundVal = True
                                    End If

                                    If TipoNumero = "BOL" Then
                                        mystrsenzapunto = DecToBinString(Val_register_rx, NumBytes).Trim
                                        ' In a string of 8*NumBytes digits, this picks bit
                                        ' NumeroBit counting from the right. With 2 bytes, bit 0
                                        ' is character 16 and bit 15 is character 1.
                                        segno_al_bit = (8 * NumBytes) - TabellaRegistri(Me.Tag).Registri(RowIndex).NumeroBit
                                        mystrsenzapunto = Mid(mystrsenzapunto, segno_al_bit, 1)
                                        ' A cleared bit shows green-yellow and a set bit shows
                                        ' salmon.
                                        If mystrsenzapunto = "0" Then
                                            griglia.Item("Register_ReadVal", RowIndex).Style.BackColor = System.Drawing.Color.GreenYellow 'Colora la cella di sfondo verde
                                        End If
                                        If mystrsenzapunto = "1" Then
                                            griglia.Item("Register_ReadVal", RowIndex).Style.BackColor = Color.Salmon
                                        End If
                                        FoundVal = True
                                    End If

                                End If
                                If FoundVal Then Exit For
                            Next
                        End If
                    Else
                        ' An error response for this node shows its TipoErrore in yellow and
                        ' blocks writing.
                        If ModbusRispostaRead(cc).Nodo = Nodo Then
                            mystrsenzapunto = ModbusRispostaRead(cc).TipoErrore
                            griglia.Item("Register_ReadVal", RowIndex).Style.BackColor = System.Drawing.Color.Yellow 'Colora la cella di sfondo giallo
                            F_ABILITA_WR = False
                            FoundVal = True
                        End If

                    End If
                    ' Esce dalla ricerca se ha trovato qualcosa
                    If FoundVal Then Exit For

                Next
                ' Assegnamento del valore al buffer del registro dopo il controllo
                If FoundVal Then
                    TabellaRegistri(Me.Tag).Registri(RowIndex).DisplayValReg = mystrsenzapunto
                    ' Visualizzazione della cella con colorazione nera
                    griglia.Item("Register_ReadVal", RowIndex).Value = mystrsenzapunto
                    griglia.Item("Register_ReadVal", RowIndex).Style.ForeColor = System.Drawing.Color.Black
                End If

                Try
                    ' Restores the first visible row saved above, so refreshing does not move the
                    ' view; a failure here is ignored.
                    griglia.FirstDisplayedScrollingRowIndex = RigaSelezionata
                Catch ex As Exception
                End Try

            Catch ex As Exception
                MsgBox(ex.Message)
                GoTo Disconnessione
            End Try
        Next
        SetupValoriGrigliaRead = 1
        Exit Function

Disconnessione:
        ' Reached when no read response exists or a row throws: polling stops and the write column
        ' is locked.
        F_Richiesta_Connessione = False
        Connetti_Disconnetti()
        Set_Disconnessione_User()
    End Function

    ''' <summary>
    ''' Matches each write command back to its row by node and by address IndirizzoH * 256 +
    ''' IndirizzoL. A confirmed write clears the Prog Value cell; a failed one turns it salmon.
    ''' Every command slot is then reset and its flag cleared, whatever the outcome. Exceptions are
    ''' swallowed.
    ''' </summary>
    Public Function SetupValoriGrigliaWrite(ByRef griglia As MyDGV) As Boolean
        ' ***************************************************************************************
        ' *** Funzione che carica il contenuto della stringa nella relativa casella della griglia
        ' ***************************************************************************************


        Try
            Dim RowIndex As Integer
            Dim Nodo As Integer
            Dim Registro As Integer
            Dim ComandoScrittura As Integer

            If Not ModbusWriteCommand Is Nothing Then
                For ComandoScrittura = 0 To ModbusWriteCommand.Count - 1
                    For RowIndex = 0 To TabellaRegistri(Me.Tag).Registri.Count - 1
                        Nodo = TabellaRegistri(Me.Tag).Registri(RowIndex).Nodo
                        Registro = TabellaRegistri(Me.Tag).Registri(RowIndex).Indirizzo
                        If ModbusWriteCommand(ComandoScrittura).Nodo = Nodo Then
                            ' For a 32-bit value the second command targets address + 1, so it
                            ' matches a row only if one is listed at that address.
                            If Registro = (ModbusWriteCommand(ComandoScrittura).IndirizzoH * &H100) + ModbusWriteCommand(ComandoScrittura).IndirizzoL Then

                                ' Gestione della extended value del registro
                                If ModbusRispostaWrite(ComandoScrittura).F_RispOK Then
                                    ' Se lo strumento ha confermato una corretta scrittura allora ripulisco la scritta
                                    griglia.Item("Register_ProgVal", RowIndex).Value = ""

                                    If Not griglia.EditingControl Is Nothing Then
                                        ' Se la cella è in fase di editing la pulisce
                                        griglia.EditingControl.ResetText()
                                    End If
                                Else
                                    ' Se la scrittura non è andata a buon fine cambia il colore del background alla cella
                                    griglia.Item("Register_ProgVal", RowIndex).Style.BackColor = System.Drawing.Color.LightSalmon
                                    ' Se la cella è in fase di editing la coloro
                                    If Not griglia.EditingControl Is Nothing Then
                                        griglia.EditingControl.BackColor = System.Drawing.Color.LightSalmon
                                    End If

                                End If

                            End If
                        End If
                    Next
                    ' Aggiorna lo stato delle flag
                    ModbusWriteCommand(ComandoScrittura) = Nothing
                    ModbusRispostaWrite(ComandoScrittura) = Nothing
                    F_REQ_MDB_WRITE(ComandoScrittura) = False
                Next
            End If

            For RowIndex = 0 To TabellaRegistri(Me.Tag).Registri.Count - 1
                ' Se non è un registro di sola lettura lo sbianca quando il device non è connesso
                If Not TabellaRegistri(Me.Tag).Registri(RowIndex).Permesso = "RO" Then
                    If griglia.Item("Register_ProgVal", RowIndex).Value Is Nothing Then
                        ' Se è nothing allora sbianca la cella
                        griglia.Item("Register_ProgVal", RowIndex).Style.BackColor = System.Drawing.Color.White
                    Else
                        If String.IsNullOrEmpty(Trim(griglia.Item("Register_ProgVal", RowIndex).Value.ToString)) Then
                            ' Se è vuoto allora sbianca la cella
                            griglia.Item("Register_ProgVal", RowIndex).Style.BackColor = System.Drawing.Color.White
                        End If
                    End If

                    If Not griglia.EditingControl Is Nothing Then
                        ' Colora il controllo di editing
                        If griglia.EditingControl.Text Is Nothing Then
                            griglia.EditingControl.BackColor = System.Drawing.Color.White
                        End If
                    End If
                End If
            Next

            ' Verifica se riabilitare la scrittura e i controlli di input dei modbus di scrittura
            If F_EXIST_WR Then
                ' Runs only when a Prog Value column exists, since the lines below address it by
                ' name.
                ' Mono edits no cell of a read-only column, whatever the cell's own ReadOnly: there
                ' the column's flag goes to its cells, as Windows moves it once a cell is made writable.
                If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso griglia.Columns("Register_ProgVal").ReadOnly Then
                    For Each Riga As DataGridViewRow In griglia.Rows : Riga.Cells("Register_ProgVal").ReadOnly = True : Next
                    griglia.Columns("Register_ProgVal").ReadOnly = False
                End If
                For RowIndex = 0 To TabellaRegistri(Me.Tag).Registri.Count - 1
                    ' Writing needs F_ABILITA_WR, meaning product, model and version all matched.
                    ' Without it every Prog Value cell is cleared and locked, and the Write button
                    ' is disabled.
                    If F_ABILITA_WR Then
                        Button_Write.Enabled = True
                        If Not TabellaRegistri(Me.Tag).Registri(RowIndex).Permesso = "RO" Then
                            griglia.Item("Register_ProgVal", RowIndex).ReadOnly = False
                        End If
                    Else
                        Button_Write.Enabled = False
                        griglia.Item("Register_ProgVal", RowIndex).ReadOnly = True
                        griglia.Item("Register_ProgVal", RowIndex).Value = ""
                        If Not TabellaRegistri(Me.Tag).Registri(RowIndex).Permesso = "RO" Then
                            griglia.Item("Register_ProgVal", RowIndex).Style.BackColor = System.Drawing.Color.White
                        End If


                    End If
                Next
            End If

        Catch ex As Exception
        End Try
    End Function

    Public Function Dec2Hex(ByVal MyInteger, ByVal MyWidth) As String
        ' *** Conversione  da decimale a esadecimale con lunghezza fissa

        Dim NewWidth As Long
        Dim OutString As String
        ' scrive un numero valido
        Dim NewNumber As Long

        ' Fixed-width hex: Dec2Hex(10, 4) gives "000A". A longer result keeps its rightmost
        ' digits, so Dec2Hex(300, 2) gives "2C".
        NewWidth = MyWidth
        NewNumber = MyInteger
        OutString = Hex(NewNumber)

        ' pulisce la stringa a sinistra

        If Len(OutString) > NewWidth Then
            Return Mid(OutString, Len(OutString) - (NewWidth - 1), NewWidth)
        End If

        ' scrive la stringa in output
        Do Until Len(OutString) = NewWidth
            OutString = "0" & OutString
        Loop

        Return OutString

    End Function

    Private Function Calc_CRC(ByVal matrice As Array) As Array
        ' ************************************************************************
        ' *** Calcolo del CRC 16 generico
        ' ************************************************************************
        Dim i As Integer
        ' CRC-16 as used by Modbus RTU: the CRC starts at 0xFFFF, shifts right one bit at a time,
        ' and is XORed with 0xA001 when the bit shifted out is 1.
        Dim esadec As Integer
        Dim esadec1 As Byte
        Dim esadec2() As Byte
        Dim esadecresto As Byte

        Calc_CRC = Nothing

        ' ************************************************************************
        ' *** Calcolo del CRC 16 
        ' ************************************************************************
        esadec = &HFFFF
        For i = 0 To matrice.Length - 1
            My.Application.DoEvents()
            esadec1 = matrice(i) 'primo elemento del CRC 16
            For y = 1 To 8
                ' The sum of the two low bits is 1 exactly when they differ, which is the data bit
                ' XORed into the CRC. Shifting the byte separately gives the same result as XORing
                ' it in first.
                esadecresto = (esadec Mod 2) + (esadec1 Mod 2)
                esadec = Int(esadec / 2)
                esadec1 = Int(esadec1 / 2)
                If esadecresto = 1 Then esadec = esadec Xor &HA001
            Next
        Next

        ReDim esadec2(0 To 1)
        ' Low byte first, the order Modbus RTU puts the CRC on the line: a CRC of 0x4B37 gives
        ' 0x37, 0x4B.
        esadec2(0) = Int(esadec Mod 256) 'N.B. sono invertiti per la performance sul bus
        esadec2(1) = Int(esadec / 256) 'N.B. sono invertiti per la performance sul bus
        Calc_CRC = esadec2
        Return Calc_CRC

    End Function

    ''' <summary>
    ''' These key filters return the character to accept it and Chr(0) to reject it. Backspace (8)
    ''' and Ctrl+X (24) always pass so text can still be deleted. Hex accepts digits 48-57 and,
    ''' after UCase, A-F (65-70).
    ''' </summary>
    Public Function ImmissioneTesto_Hex(ByVal Carattere As Char) As Char
        Dim NuovoCarattere As Short

        NuovoCarattere = Asc(UCase(Carattere))
        If Not NuovoCarattere = 8 And Not NuovoCarattere = 24 Then
            If NuovoCarattere >= 48 And NuovoCarattere <= 57 Or NuovoCarattere >= 65 And NuovoCarattere <= 70 Then
            Else
                NuovoCarattere = 0
            End If
        End If
        Return Chr(NuovoCarattere)
    End Function

    Public Function ImmissioneTesto_DecUnsigned(ByVal Carattere As Char, ByVal Intero As Boolean) As Char
        Dim NuovoCarattere As Short

        NuovoCarattere = Asc(UCase(Carattere))

        ' Se non è inserito un numero intero consento l'inserimento dei punti
        If Intero Then
            ' Enter (13) also passes, so it still reaches the grid.
            If Not NuovoCarattere = 8 And Not NuovoCarattere = 24 And Not NuovoCarattere = 13 Then
                If NuovoCarattere >= 48 And NuovoCarattere <= 57 Then
                Else
                    NuovoCarattere = 0
                End If
            End If
        Else
            ' 46 is the dot; how many dots are allowed is limited in TextBox_KeyPress.
            If Not NuovoCarattere = 8 And Not NuovoCarattere = 24 And Not NuovoCarattere = 13 And Not NuovoCarattere = 46 Then
                If NuovoCarattere >= 48 And NuovoCarattere <= 57 Then
                Else
                    NuovoCarattere = 0
                End If
            End If

        End If
        Return Chr(NuovoCarattere)
    End Function

    Public Function ImmissioneTesto_DecSigned(ByVal Carattere As Char, ByVal Intero As Boolean) As Char
        Dim NuovoCarattere As Short

        NuovoCarattere = Asc(UCase(Carattere))


        If Intero Then
            ' 45 is the minus sign; where it may appear is decided in TextBox_KeyPress.
            If Not NuovoCarattere = 8 And Not NuovoCarattere = 24 And Not NuovoCarattere = 13 And NuovoCarattere <> 45 Then
                If NuovoCarattere >= 48 And NuovoCarattere <= 57 Then
                Else
                    NuovoCarattere = 0
                End If
            End If
        Else
            If Not NuovoCarattere = 8 And Not NuovoCarattere = 24 And Not NuovoCarattere = 13 And NuovoCarattere <> 45 And NuovoCarattere <> 46 Then
                If NuovoCarattere >= 48 And NuovoCarattere <= 57 Then
                Else
                    NuovoCarattere = 0
                End If
            End If

        End If
        Return Chr(NuovoCarattere)
    End Function

    Public Function ImmissioneTesto_Bin(ByVal Carattere As Char) As Char
        Dim NuovoCarattere As Short

        NuovoCarattere = Asc(UCase(Carattere))
        If Not NuovoCarattere = 8 And Not NuovoCarattere = 24 And NuovoCarattere <> 13 Then
            ' Only 0 and 1 are accepted.
            If NuovoCarattere = 48 Or NuovoCarattere = 49 Then
            Else
                NuovoCarattere = 0
            End If
        End If
        Return Chr(NuovoCarattere)
    End Function

    ''' <summary>
    ''' Registers of one node: Nodo_Registro maps each register address, kept sorted, to the node
    ''' id. MinAddress and MaxAddress bound the read span, including the second half-word of 32-bit
    ''' registers.
    ''' </summary>
    Public Structure Nodo_registro
        Dim Nodo_Registro As SortedList
        Dim MinAddress As Integer
        Dim MaxAddress As Integer
    End Structure
End Class
