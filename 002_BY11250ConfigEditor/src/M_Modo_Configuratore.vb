Module M_Modo_Configuratore


    '#############################################
    ' CONFIGURATORE SERIALE
    '############################################

    Public Const TipoI2CEEprom As String = ""
    Public Const TipoI2CFram As String = ""
    Public Const TipoI2CClock As String = ""

    Public WithEvents _serialPort As IO.Ports.SerialPort
    Public F_Device_Connesso As Boolean                             ' Indica che il dispositivo è connesso 
    Public F_Richiesta_Connessione As Boolean                      ' Indica che l'utente vuole operare con il dispositivo
    Public Led_TX As New ToolStripStatusLabel
    Public Led_RX As New ToolStripStatusLabel
    Public Led_ERR As New ToolStripStatusLabel
    Public Status_Message As New ToolStripStatusLabel

    ' Connessione e comunicazione seriale
    Public F_INIT_SYNC As Boolean = False
    Public SYNC_COUNT As Integer
    ''' <summary>
    ''' Shared by the sync wait in Connetti_Device, SerialRead's 500 ms reply limit and the receive
    ''' handler, which restarts it on every byte.
    ''' </summary>
    Public TimeoutRx As New Stopwatch
    ''' <summary>
    ''' This 50 ms value also sets the sync resend wait in Connetti_Device and the height of the
    ''' progress bar.
    ''' </summary>
    Private Const K_IntervalloTimerOffLedRx As Integer = 50 'msec
    Public WithEvents TimerLedOff_RxTx As New Timer
    Public Const K_IntervalloTimerPrincipale As Integer = 250   'Timer principale dedicato anche al monitoring delle
    Public WithEvents TimerPrincipale As New Timer              ' operazioni di sola lettura come l'acquisizione dei dati
    ''' <summary>
    ''' Ownership flag for the serial link: WaitReady sets it, and the function that called
    ''' WaitReady clears it on every exit.
    ''' </summary>
    Public F_Busy As Boolean = False                            ' sensori sul DUT interrogato
    Public F_TimerOn As Boolean = False
    Public Tentativi_Lost_Conn As Byte

    ' Globali relativi al form
    Public AbortFlag As Boolean = False
    Public ProgressBar1 As New ProgressBar
    Public Label1 As New Label
    Public WithEvents Button1 As New Button

    ' Form globali 
    Public DialogReadWrite As New Form

    ' Buffer di comunicazione in formato stringa(true HEX) 
    Public DevBuff_FLASH_Memory As New StringBuilder6
    Public DevBuff_EEPROM_Memory As New StringBuilder6
    Public DevBuff_I2CEE_Memory As New StringBuilder6
    Public DevBuff_I2CFRAM_Memory As New StringBuilder6
    Public DevBuff_I2CCLOCK_Memory As New StringBuilder6

    ' Globali comunicazione seriale col dispositivo
    Public Structure BootVersion
        ''' <summary>
        ''' Decimal text of the reply bytes; both empty means the read failed.
        ''' </summary>
        Public BootVersion_Major As String
        Public BootVersion_Minor As String
    End Structure

    ' DATI I2C EEprom
    Public Structure I2CDATA
        ''' <summary>
        ''' All fields are text. Range limits are hex digits without "&amp;H" and are parsed with
        ''' that prefix added; sizes such as WriteBufferLen and MaxPacketSize are decimal text read
        ''' with Val or CType.
        ''' </summary>
        Public [Name] As String
        Public PinCount As String
        Public WriteBufferLen As String
        Public ReadBlock As String
        Public MaxPacketSize As String
        Public FullRangeLow As String
        Public FullRangeHigh As String
        Public InternalNumPages As String
    End Structure

    ' Dati data e ora
    Structure DATEANDTIME
        ''' <summary>
        ''' Time fields are two-digit text whose digits are the register's BCD value. Year holds
        ''' four digits, as ReadClock returns it and SetClock reads it.
        ''' </summary>
        Public Year As String
        Public Month As String
        Public Day As String
        Public DayOfWeek As String
        Public Hours As String
        Public Minutes As String
        Public Seconds As String
        Public LeapYear As Boolean      ' Read Only - Modified when set Month value [true=False]
        Public Mode12H As Boolean       ' Force a 12 Hours Mode during SetDateAndTime()
        Public PM As Boolean            ' True = PM, False = AM
        Public OscEnabled As Boolean    ' Enable oscilalation
        Public OscRun As Boolean        ' Oscillator Status
        Public PwrFail As Boolean       ' Read Only - If True, a PowerFail event was occurred
        Public VbattEnable As Boolean   ' Enable external battery power
    End Structure

    ' COMANDI DA PC DEL CONFIGURATORE SERIALE
    Public Const Cmd_RD_VER As Integer = 0     ' Legge la versione CPU
    Public Const Cmd_RD_MEM As Integer = 1     ' Legge una serie di locazioni ROM
    Public Const Cmd_WR_MEM As Integer = 2     ' Scrive una serie di locazioni ROM
    Public Const Cmd_ER_MEM As Integer = 3     ' Cancella un intervallo di locazioni ROM
    Public Const Cmd_RD_EE As Integer = 4      ' Legge una serie di locazioni E2PROM
    ''' <summary>
    ''' The value 5 is also written as a literal in WriteRange_EEPROM_Mem, Write_Memory and
    ''' Fill_Memory, so changing this constant alone does not change those calls.
    ''' </summary>
    Public Const Cmd_WR_EE As Integer = 5      ' Scrive una serie di locazioni E2PROM
    ' Se attivo I2CEEprom_Mode_Flag     
    Public Const Cmd_RD_I2CEE As Integer = 8       ' Legge una serie di locazioni I2C E2PROM
    Public Const Cmd_WR_I2CEE_B As Integer = 9     ' Indica l'inizio di un segmento da salvare in I2C buffer
    Public Const Cmd_WR_I2CEE_P As Integer = 10    ' Scrive nella pagina dell'I2C E2PROM un blocco 
    Public Const Cmd_EXIT As Integer = 12      ' Prepara per il reset automatico dopo l'invio della risposta
    Public Const Cmd_RD_FRAM As Integer = 13   ' Legge una serie di locazioni I2C FRAM
    Public Const Cmd_WR_FRAM As Integer = 14   ' Scrive nella pagina dell'I2C FRAM un blocco 
    Public Const Cmd_RD_CLOCK As Integer = 15      ' Legge la data e l'ora dal modulo I2C RTC
    Public Const Cmd_WR_CLOCK As Integer = 16      ' Scrive la data e l'ora dal modulo I2C RTC


    ' COMANDI AL PC DEL CONFIGURATORE SERIALE (per codici RetVal vedi in alto)
    Public Const STX As Byte = &HF
    Public Const ETX As Byte = &H4
    Public Const DLE As Byte = &H5

    ' GENERALE
    Public RetStat As Short
    Public F_RX_END As Boolean = False
    ''' <summary>
    ''' Reply bytes with DLE escapes removed and without the STX and ETX framing bytes, filled by
    ''' _serialPort_DataReceived. It is resized to 256 entries, so one reply holds at most 256
    ''' stored bytes.
    ''' </summary>
    Public rx() As Byte
    Public RxByte_Counter As Integer
    ''' <summary>
    ''' Set after an unescaped DLE; the next received byte is then stored as data even if it is STX,
    ''' ETX or DLE.
    ''' </summary>
    Public F_DLE As Boolean
    Public I2CEEprom_Spec As I2CDATA
    Public I2CFram_Spec As I2CDATA
    Public I2CClock_Spec As I2CDATA


    ' CONFIGURAZIONE DATA E ORA
    Public Clock As DATEANDTIME
    Public F_SetupCLOCK As Boolean = False

#Region " --------------------- S U B    &    F U N C T I O N ----------------------- "

    Public Sub Main_Loop()
        Application.DoEvents()
    End Sub

    ' CONTROLLO DI INIZIALIZZAZIONE E CONNESSIONE
    Public Function Connetti_Device() As Short

        Dim i As Integer
        Dim F_Reboot_SYNC As Boolean
        Dim rx_Version As BootVersion
        Dim TX_Buffer(0) As Byte

        ' Returns 1 when a version is read, either directly or after the sync handshake, and -1
        ' otherwise.
        Connetti_Device = -1
        SYNC_COUNT = 0
        F_INIT_SYNC = False
        TX_Buffer(0) = Cmd_RD_CLOCK

        ' Only the second read's result is kept; it overwrites the first.
        If _serialPort.IsOpen = True Then
            rx_Version = ReadVersion()

            ' Tenta una seconda lettura se la prima fallisce
            rx_Version = ReadVersion()
        End If

        If rx_Version.BootVersion_Major <> "" And rx_Version.BootVersion_Minor <> "" Then
            Connetti_Device = 1
        Else

            ' Primo tentativo di sincronizzazione e lettura: la prima lettura è sempre fallita
            ' Per sicurezza rimango in attesa di due bytes che identificano un il comando RD_CLOCK (15,2)
            F_INIT_SYNC = True
            SYNC_COUNT = 0

            ' The sync byte is resent every 50 ms. The loop ends only when the receive handler
            ' clears F_INIT_SYNC after ten consecutive sync bytes, or when the port closes.
            While _serialPort.IsOpen = True And F_INIT_SYNC = True

                Led_TX.BackColor = Form_Terminal.LedColor_TX_On    'Accende il led colore rosso
                TimerLedOff_RxTx.Start()

                _serialPort.BaudRate = My.Settings.Bitrate
                If _serialPort.IsOpen = True Then
                    _serialPort.Write(TX_Buffer, 0, 1)
                Else
                    Exit While
                End If

                ' Metto in attesa il processo per n msec (Timeout) per 
                ' consentire, eventualmente, al buffer di ricezione di 
                ' riempirsi con altri caratteri oltre al primo.
                TimeoutRx.Restart()
                ' The wait reuses K_IntervalloTimerOffLedRx, 50 ms; DoEvents lets the form and its
                ' timers run meanwhile.
                Do While TimeoutRx.ElapsedMilliseconds < K_IntervalloTimerOffLedRx
                    Application.DoEvents()
                Loop
            End While

            F_INIT_SYNC = False

            ' Prendo in considerazione la lettura solo se quella precedente è andata a buon fine
            If _serialPort.IsOpen = False Then
                F_Richiesta_Connessione = False

                Led_ERR.BackColor = Form_Terminal.LedColor_ERR_Off
                Led_TX.BackColor = Form_Terminal.LedColor_TX_Off
                Led_RX.BackColor = Form_Terminal.LedColor_RX_Off

                Application.DoEvents()
            Else

                ' After the handshake, one more version read decides the result.
                If _serialPort.IsOpen = True Then rx_Version = ReadVersion() 'Provo  ad effettuare la lettura.
                If rx_Version.BootVersion_Major <> "" And rx_Version.BootVersion_Minor <> "" Then
                    Connetti_Device = 1
                Else

                End If
            End If
        End If

    End Function

    Private Sub TimerPrincipale_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPrincipale.Tick

        ' The timer is stopped on entry. It is restarted only after a successful poll, after the
        ' first failed poll, or while another operation holds F_Busy. After two consecutive
        ' failures with F_Richiesta_Connessione set, the connection is marked lost and polling
        ' stops. A failed poll without F_Richiesta_Connessione also leaves the timer stopped.
        TimerPrincipale.Stop()
        F_TimerOn = False

        ' ReadVersion_FromTimer skips WaitReady, so this F_Busy test is what keeps the poll from
        ' running inside a transfer's DoEvents calls.
        If F_Busy = False Then
            If ReadVersion_FromTimer().BootVersion_Major <> "" Then
                Status_Message.Text = Messaggi_Globali.GetString("Str_008_Dispositivo_connesso")
                Status_Message.BackColor = Color.White
                Tentativi_Lost_Conn = 0
                TimerPrincipale.Interval = K_IntervalloTimerPrincipale
                TimerPrincipale.Start()
                F_TimerOn = True
            Else
                ' La lettura non è riuscita e potrebbe voler dire qualcosa...
                If F_Richiesta_Connessione = True Then      ' L'utente vuole continuare ad operare ?
                    Tentativi_Lost_Conn += 1                ' SI:Incormento il numero di tentativi falliti
                    If Tentativi_Lost_Conn >= 2 Then        ' Se ho sforato allora:
                        F_Device_Connesso = False               ' RESETTO tutto !
                        Status_Message.Text = Messaggi_Globali.GetString("Str_007_Connessione_dispositivo_interrotta")
                        MsgBox(Messaggi_Globali.GetString("Err_009_Connessione_Persa_Msg"), MsgBoxStyle.Exclamation)
                        F_Richiesta_Connessione = False
                        Tentativi_Lost_Conn = 0
                    Else
                        TimerPrincipale.Start()
                        F_TimerOn = True
                    End If
                End If
            End If
        Else
            Status_Message.Text = Messaggi_Globali.GetString("Str_009_Richiesta_accesso_dispositivo")
            Status_Message.BackColor = Color.White
            TimerPrincipale.Interval = K_IntervalloTimerPrincipale
            TimerPrincipale.Start()
            F_TimerOn = True
        End If
    End Sub

    ' -------------------- L E T T U R A    T O T A L E    D E L L A   M E M O R I A  ----------------------
    Public Function WaitReady() As Boolean
        ' Spins with DoEvents until F_Busy is clear, then claims it and returns True; it never
        ' returns False. Every caller must clear F_Busy on each exit path, or every later
        ' WaitReady waits forever. Because DoEvents runs pending UI events, timer ticks and button
        ' clicks can execute while waiting.
        Dim blRetCode As Boolean
        blRetCode = False

        Cursor.Current = Cursors.WaitCursor
        While F_Busy = True
            Application.DoEvents()
        End While

        F_Busy = True
        Cursor.Current = Cursors.Default
        blRetCode = True
        Return blRetCode
    End Function

    'Lettura della versione da Timer (non controlla la variabile F_BUSY)
    Public Function ReadVersion_FromTimer() As BootVersion
        ' Same exchange as ReadVersion but without WaitReady; it still clears F_Busy at the end.
        Dim TX_Buffer() As Byte
        Dim RX_Buffer() As Byte
        Dim RX_Version As BootVersion

        RX_Version.BootVersion_Major = ""
        RX_Version.BootVersion_Minor = ""

        ReDim TX_Buffer(1)
        TX_Buffer(0) = Cmd_RD_VER
        TX_Buffer(1) = 2

        RX_Buffer = DirectCast(SendGetPacket(TX_Buffer), Byte())
        If RX_Buffer.Length = 2 Then
            ' The reply's second byte is the major version and the first byte the minor. Str puts
            ' a leading space before a positive number and Trim removes it: 3 gives " 3", then
            ' "3".
            RX_Version.BootVersion_Major = Trim(Str(RX_Buffer(1)))
            RX_Version.BootVersion_Minor = Trim(Str(RX_Buffer(0)))
        End If

        F_Busy = False
        Return RX_Version
    End Function

    ' Legge la versione del SW dichiarata dalla CPU
    Public Function ReadVersion() As BootVersion
        Dim TX_Buffer() As Byte
        Dim RX_Buffer() As Byte
        Dim RX_Version As BootVersion

        RX_Version.BootVersion_Major = ""
        RX_Version.BootVersion_Minor = ""

        If WaitReady() = False Then Return RX_Version

        ReDim TX_Buffer(1)
        TX_Buffer(0) = Cmd_RD_VER
        TX_Buffer(1) = 2

        RX_Buffer = DirectCast(SendGetPacket(TX_Buffer), Byte())
        If RX_Buffer.Length = 2 Then
            RX_Version.BootVersion_Major = Trim(Str(RX_Buffer(1)))
            RX_Version.BootVersion_Minor = Trim(Str(RX_Buffer(0)))

        End If

        F_Busy = False
        Return RX_Version

    End Function

    ' Lettura di word generiche
    Public Function ReadDECValue_Device(ByVal IndirizzoHex As String, ByVal Lunghezza As String, ByVal Inverso As String) As String
        ' Reads Lunghezza bytes, 1 to 255, from a six-digit hex address and returns the value as
        ' decimal text. A failed or short reply returns "*ERR*". Inverso is compared with the text
        ' "False": a Boolean False argument becomes "False" and reads big-endian, and any other
        ' value reads little-endian.
        Dim TX_Buffer() As Byte
        Dim RX_Buffer() As Byte
        Dim i As Double
        Dim Valore As Long

        ReadDECValue_Device = ""

        If WaitReady() = False Then Exit Function

        Valore = 0

        ReDim TX_Buffer(4)
        TX_Buffer(0) = Cmd_RD_MEM                                           ' Comando 
        TX_Buffer(1) = CByte(Val(Lunghezza))                                ' Dimensione del pacchetto
        ' The address is sent least significant byte first: "0007F0" gives F0h, 07h, 00h.
        TX_Buffer(2) = CByte(CUInt("&H" & Mid(IndirizzoHex, 5)))            ' MByte
        TX_Buffer(3) = CByte(CUInt("&H" & Mid(IndirizzoHex, 3, 2)))         ' HByte
        TX_Buffer(4) = CByte(CUInt("&H" & Mid(IndirizzoHex, 1, 2)))         ' LByte

        RX_Buffer = DirectCast(SendGetPacket(TX_Buffer), Byte())         ' Invia il pacchetto di comando

        If RetStat >= 0 Then
            If RX_Buffer.Count >= Lunghezza Then
                ' Example with Lunghezza "2" and bytes 12h, 34h: big-endian gives 1234h = 4660,
                ' little-endian gives 3412h = 13330.
                For i = 0 To Val(Lunghezza - 1)
                    If Inverso = "False" Then
                        Valore += (RX_Buffer(i) * ((256) ^ (Val(Lunghezza - 1) - i)))
                    Else
                        Valore += (RX_Buffer(i) * (256 ^ (i)))
                    End If
                Next
                ReadDECValue_Device = Trim(Str(Valore))
            Else
                ReadDECValue_Device = "*ERR*"
            End If
        Else
            ReadDECValue_Device = "*ERR*"
        End If

        F_Busy = False
        Return ReadDECValue_Device

    End Function

    ' Legge il Device ID della CPU
    ' Se il valore letto è corretto vengono identificate le caratteristiche della
    ' famiglia e il nome della CPU (presente in Device Spec csv file)
    Public Function ReadDeviceID() As String
        ' Reads the two-byte word at 3FFFFE and returns it divided by 32 as decimal text, or "0"
        ' when the reply carries no data. A matching List_CPU entry loads CPU_Spec, and each I2C
        ' spec loads only when its type name is not empty.
        Dim TX_Buffer() As Byte
        Dim RX_Buffer() As Byte

        RetStat = -1
        ReadDeviceID = ""

        If WaitReady() = False Then Exit Function

        ReDim TX_Buffer(4)
        TX_Buffer(0) = Cmd_RD_MEM                                       ' Comando 
        TX_Buffer(1) = 2                                                ' Dimensione del pacchetto 1 word il cui codice risiede
        TX_Buffer(2) = CByte(CUInt("&H" & Mid("3FFFFE", 5)))            ' MByte
        TX_Buffer(3) = CByte(CUInt("&H" & Mid("3FFFFE", 3, 2)))         ' HByte
        TX_Buffer(4) = CByte(CUInt("&H" & Mid("3FFFFE", 1, 2)))         ' LByte

        RX_Buffer = DirectCast(SendGetPacket(TX_Buffer), Byte())           ' Invia il pacchetto di comando 

        If RetStat <= 0 Then
            ReadDeviceID = "0"
        Else
            ' Little-endian word shifted right by 5 bits: bytes 40h, 12h give 1240h = 4672, and
            ' 4672 \ 32 = 146.
            ReadDeviceID = CStr((RX_Buffer(1) * 256 + RX_Buffer(0)) \ 32)

            ' Cerco la CPU in elenco e se la trovo carico i 
            ' parametri utili al software
            If List_CPU.Set_CPU(ReadDeviceID) = True Then
                Setup_CPU_Spec()
                If String.IsNullOrEmpty(TipoI2CEEprom) = False Then Setup_I2CEEprom_Spec()
                If String.IsNullOrEmpty(TipoI2CFram) = False Then Setup_I2CFram_Spec()
                If String.IsNullOrEmpty(TipoI2CClock) = False Then Setup_I2CClock_Spec()
            End If
        End If

        F_Busy = False
        Return ReadDeviceID

    End Function

    ' Legge una serie di locazioni di memoria con verifica di quale sia ROM o RAM
    ' DEVICE = FLASH - EEPROM - I2CEE - I2CFRAM
    ' LA SELEZIONE scofina, importante, garantisce l'integrita del Device
    ' Se OutFile -> "FileName e ritorna le stringa se OK 
    Public Function ReadRangeDevMem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal Device As String, ByVal ShowBar As Boolean, ByVal OutFile As String) As String
        ' Returns the hex dump of the range, or "" when the device name is unknown, the range is
        ' not wholly inside one region, or the read fails. i carries the read command: 1
        ' (Cmd_RD_MEM) for flash, 4 (Cmd_RD_EE) for EEPROM, 8 (Cmd_RD_I2CEE) and Cmd_RD_FRAM for
        ' the external memories. Device names are matched exactly and case-sensitively.
        Dim i As Byte
        Dim MaxLenPacket As Byte
        Dim HighAddress, LowAddress As UInteger
        Dim HighString, LowString As String

        ReadRangeDevMem = ""
        i = 0
        MaxLenPacket = 0
        HighString = ""
        LowString = ""

        ' Legge l'integer
        LowAddress = CUInt("&H" & IndirizzoHexStart)
        HighAddress = CUInt("&H" & IndirizzoHexEnd)

        ' Selezione del tipo di memoria e delle relative sotto Aree
        If Device = "FLASH" Then
            ' MaxPacketSize is decimal text and must be 0 to 255 to fit a Byte.
            MaxLenPacket = CType(CPU_Spec.MaxPacketSize, Byte)

            If LowAddress >= CUInt("&H" & CPU_Spec.CFRangeLow) Then
                LowString = CPU_Spec.CFRangeLow
                HighString = CPU_Spec.CFRangeHigh
            ElseIf LowAddress >= CUInt("&H" & CPU_Spec.UMRangeLow) Then
                LowString = CPU_Spec.UMRangeLow
                HighString = CPU_Spec.UMRangeHigh
            Else
                LowString = CPU_Spec.PMRangeLow
                HighString = CPU_Spec.PMRangeHigh
            End If

            ' Seleziona la prima area di memoria utilizzata
            If LowAddress >= CUInt("&H" & CPU_Spec.PMRangeLow) And HighAddress <= CUInt("&H" & CPU_Spec.PMRangeHigh) Then
                ' A flash range is readable only if it lies entirely in the PM, UM or CF region; a
                ' range spanning two regions leaves i at 0.
                i = 1
                HighString = CPU_Spec.PMRangeHigh
            End If
            If LowAddress >= CUInt("&H" & CPU_Spec.UMRangeLow) And HighAddress <= CUInt("&H" & CPU_Spec.UMRangeHigh) Then
                i = 1
                HighString = CPU_Spec.UMRangeHigh
            End If
            If LowAddress >= CUInt("&H" & CPU_Spec.CFRangeLow) And HighAddress <= CUInt("&H" & CPU_Spec.CFRangeHigh) Then
                i = 1
                HighString = CPU_Spec.CFRangeHigh
            End If
        End If

        If Device = "EEPROM" Then
            MaxLenPacket = CType(CPU_Spec.MaxPacketSize, Byte)
            LowString = CPU_Spec.DMRangeLow
            HighString = CPU_Spec.DMRangeHigh
            If LowAddress >= CUInt("&H" & CPU_Spec.DMRangeLow) And HighAddress <= CUInt("&H" & CPU_Spec.DMRangeHigh) Then i = 4

        End If

        If Device = "I2CEE" Then
            MaxLenPacket = CType(I2CEEprom_Spec.MaxPacketSize, Byte)
            LowString = I2CEEprom_Spec.FullRangeLow
            HighString = I2CEEprom_Spec.FullRangeHigh
            If LowAddress >= CUInt("&H" & I2CEEprom_Spec.FullRangeLow) And HighAddress <= CUInt("&H" & I2CEEprom_Spec.FullRangeHigh) Then i = 8
        End If

        If Device = "I2CFRAM" Then
            MaxLenPacket = CType(I2CFram_Spec.MaxPacketSize, Byte)
            LowString = I2CFram_Spec.FullRangeLow
            HighString = I2CFram_Spec.FullRangeHigh
            If LowAddress >= CUInt("&H" & I2CFram_Spec.FullRangeLow) And HighAddress <= CUInt("&H" & I2CFram_Spec.FullRangeHigh) Then i = Cmd_RD_FRAM
        End If

        ' Se 0 allora errore nell'intervallo di memoria specificato
        If i = 0 Then Exit Function

        ' Chiama la subroutine che legge la memoria
        ReadRangeDevMem = ReadRangeMem(IndirizzoHexStart, IndirizzoHexEnd, MaxLenPacket, i, ShowBar, OutFile)

    End Function

    ' Legge una serie di locazioni tra IndirizzoHexStart a IndirizzoHexEnd in formato HEX
    ' Mantenuto per compatibilità con il programma SALMON Serial Downloader
    Public Function ReadRangeMem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal MaxLenPacketDec As String, ByVal BinaryCommand As Byte, ByVal ShowBar As Boolean, ByVal OutFile As String) As String
        ' Produces the dump format that the verify and compare code expect. Each 16-byte aligned
        ' block is one line, starting with the block's six-digit hex address and followed by " XX"
        ' per byte. Positions before the start and after the end of the range are padded with "
        ' --". Lines are joined by vbLf, with none after the last. For a start of 001003h the
        ' first line begins "001000 -- -- --".
        Dim i As Integer
        Dim HighAddress, LowAddress, TestAddress, CounterAddress As UInteger
        Dim MaxLenPacket As Byte
        Dim TX_Buffer() As Byte
        Dim RX_Buffer() As Byte
        Dim ReadBuffer As StringBuilder6

        Dim ModStart, ModVal, j As Long

        ReadRangeMem = ""

        If WaitReady() = False Then Exit Function
        ReadBuffer = New StringBuilder6

        If IndirizzoHexStart = "" Or IndirizzoHexEnd = "" Then GoTo Uscita_Senza_Fine

        LowAddress = CUInt("&H" & IndirizzoHexStart)
        HighAddress = CUInt("&H" & IndirizzoHexEnd)
        ' TestAddress is the last address of the 16-byte line holding HighAddress: for 1234h it is
        ' 1234h + 15 - 4 = 123Fh.
        TestAddress = CUInt(HighAddress + (15 - (HighAddress Mod 16)))

        If HighAddress < LowAddress Then GoTo Uscita_Senza_Fine


        ' Inizializzazione
        AbortFlag = False
        ReadBuffer = ""
        CounterAddress = LowAddress
        ' ProgressBar values are Integers, so addresses must stay below 2^31.
        ProgressBar1.Minimum = CType(LowAddress, Integer)
        ProgressBar1.Value = CType(LowAddress, Integer)
        ProgressBar1.Maximum = CType(HighAddress + 1, Integer)
        Label1.Text = "0%"
        If ShowBar = True Then
            DialogReadWrite.Show()
            Application.DoEvents()
        End If

        Do While CounterAddress <= HighAddress

            If AbortFlag = True Then
                ReadBuffer = ""
                ReadRangeMem = ""
                GoTo Uscita_Senza_Fine
            End If

            ' Calcola la lunghezza del pacchetto che potrebbe essere diverso negli ultimi indirizzi
            If (HighAddress + 1 - CounterAddress) > Val(MaxLenPacketDec) Then
                ' Each request asks for MaxLenPacketDec bytes except the last, which asks only for
                ' the remainder: 70 bytes with packets of 32 go as 32, 32 and 6.
                MaxLenPacket = CByte(Val(MaxLenPacketDec))
            Else
                MaxLenPacket = (HighAddress + 1 - CounterAddress)
            End If

            ' Chiede al programmatore di inviare la stringa numerica da LowAddress ad HighAddress in pacchetti di 32 Bytes
            ReDim TX_Buffer(4)
            TX_Buffer(0) = BinaryCommand                                            ' Comando 
            TX_Buffer(1) = MaxLenPacket                                             ' Dimensione del pacchetto
            ' Address bytes go low, middle, high: 012345h gives 45h, 23h, 01h.
            TX_Buffer(2) = CByte(CounterAddress Mod 256)                            ' LByte
            TX_Buffer(3) = CByte(Int(CounterAddress / 256) Mod 256)                 ' HByte
            TX_Buffer(4) = CByte(Int(CounterAddress / 65536) Mod 256)               ' EByte

            RX_Buffer = DirectCast(SendGetPacket(TX_Buffer), Byte())         ' Invia il pacchetto di comando 

            If RetStat < 0 Then
                ReadBuffer = ""
                GoTo Uscita_Senza_Fine
            End If

            'Aggiunge i trattini all'inizio se primo elemento
            If ReadBuffer = "" Then
                ' Trova il resto della divisione (non d'interi) per dodici colon
                ModStart = CounterAddress Mod 16
                ' Se il resto è zero allora vuol dire che è multiplo di 16   
                If ModStart <> 0 Then
                    ' Lasciando l'operazione come sopra a causa di errori...
                    ReadBuffer = Funzioni_Device.Dec2Hex((CounterAddress - ModStart), 6)

                    For j = 1 To ModStart
                        ReadBuffer = ReadBuffer & " --"
                    Next
                End If
            End If

            ' The address advances by RetStat, the bytes actually returned, not by the length
            ' requested.
            For i = 0 To RetStat - 1
                If CounterAddress Mod 16 = 0 Then
                    ReadBuffer = ReadBuffer & Funzioni_Device.Dec2Hex(CounterAddress, 6)
                End If
                ReadBuffer = ReadBuffer & " " & Funzioni_Device.Dec2Hex(CLng(RX_Buffer(i)), 2)

                CounterAddress += 1

                ' The TestAddress check keeps a line break from being added after the last line.
                If CounterAddress <= TestAddress Then
                    If CounterAddress Mod 16 = 0 Then
                        ReadBuffer = ReadBuffer & vbLf
                    End If
                End If

            Next

            Status_Message.Text = "Reading: " & CounterAddress

            If DialogReadWrite.Visible = True Then
                ProgressBar1.Value = CounterAddress
                Label1.Text = CType(Int((CounterAddress - LowAddress) / (HighAddress - LowAddress) * 100), String) & "%"
            End If
        Loop

        ' Aggiunge dei trattini se necessario
        Do While CounterAddress <= TestAddress
            ReadBuffer = ReadBuffer & " --"
            CounterAddress += 1
        Loop

        ReadRangeMem = ReadBuffer

        ' The dump is also written as ASCII into the OUTS folder under the program directory,
        ' replacing any file of that name.
        If OutFile <> "" Then
            My.Computer.FileSystem.CreateDirectory(My.Application.Info.DirectoryPath & "\OUTS")
            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\OUTS\" & OutFile, ReadBuffer, False, System.Text.Encoding.ASCII)
        End If

        DialogReadWrite.Visible = False
        Application.DoEvents()

        F_Busy = False
        Exit Function

Uscita_Senza_Fine:
        ReadBuffer = ""
        DialogReadWrite.Visible = False
        Application.DoEvents()

        F_Busy = False

    End Function

    ' Scrive un'area specificata della Memoria
    Public Function WriteRangeDevMem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal Device As String, ByVal FileStringa As String, ByVal AbsFlag As Boolean, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String

        ' Dispatches on the exact device name; an unknown name returns "". Each writer returns
        ' "OK" when the range read back matches and "" otherwise.
        WriteRangeDevMem = ""

        '*** Mem ***
        If Device = "FLASH" Then
            WriteRangeDevMem = WriteRange_FLASH_Mem(IndirizzoHexStart, IndirizzoHexEnd, FileStringa, AbsFlag, ShowBar, FormRisposta)
        End If

        If Device = "EEPROM" Then
            WriteRangeDevMem = WriteRange_EEPROM_Mem(IndirizzoHexStart, IndirizzoHexEnd, FileStringa, AbsFlag, ShowBar, FormRisposta)
        End If

        If Device = "I2CEE" Then
            WriteRangeDevMem = WriteRange_I2CEE_Mem(IndirizzoHexStart, IndirizzoHexEnd, FileStringa, AbsFlag, ShowBar, FormRisposta)
        End If

        If Device = "I2CFRAM" Then
            WriteRangeDevMem = WriteRange_I2CFRAM_Mem(IndirizzoHexStart, IndirizzoHexEnd, FileStringa, AbsFlag, ShowBar, FormRisposta)
        End If
    End Function

    ' Scrivere E2PROM in un programmatore in formato HEX
    Public Function WriteRange_EEPROM_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal FileStringa As String, ByVal AbsFlag As Boolean, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String
        Dim Stat As String

        WriteRange_EEPROM_Mem = ""

        If IndirizzoHexStart = "" Or IndirizzoHexEnd = "" Then
            Exit Function
        End If

        WriteRange_EEPROM_Mem = Write_Memory(IndirizzoHexStart, IndirizzoHexEnd, 5, FileStringa, AbsFlag, ShowBar)

        ' Verifica la risposta del programmatore
        If WriteRange_EEPROM_Mem <> "" Then
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "EEPROM", WriteRange_EEPROM_Mem, AbsFlag, ShowBar)
            ' Only "OK" counts as success; any other text is the verify message.
            If Stat = "OK" Then
                If FormRisposta = True Then MsgBox("Memory Range Written OK !")
                WriteRange_EEPROM_Mem = Stat
            Else
                If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                WriteRange_EEPROM_Mem = ""
            End If
        End If

    End Function

    ' Scrivere I2C FRAM in un programmatore in formato HEX
    Public Function WriteRange_I2CFRAM_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal FileStringa As String, ByVal AbsFlag As Boolean, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String

        Dim Stat As String
        WriteRange_I2CFRAM_Mem = ""

        If IndirizzoHexStart = "" Or IndirizzoHexEnd = "" Then
            Exit Function
        End If

        WriteRange_I2CFRAM_Mem = Write_Memory(IndirizzoHexStart, IndirizzoHexEnd, Cmd_WR_FRAM, FileStringa, AbsFlag, ShowBar)

        ' Verifica la risposta del programmatore
        If WriteRange_I2CFRAM_Mem <> "" Then
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "I2CFRAM", WriteRange_I2CFRAM_Mem, AbsFlag, ShowBar)
            If Stat = "OK" Then
                If FormRisposta = True Then MsgBox("Memory Range Written OK !")
                WriteRange_I2CFRAM_Mem = Stat
            Else
                If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                WriteRange_I2CFRAM_Mem = ""
            End If
        End If

    End Function

    Public Function Write_Memory(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal BinaryCommand As Byte, ByVal FileStringa As StringBuilder6, ByVal AbsFlag As Boolean, ByVal ShowBar As Boolean) As String

        ' Writes one byte per packet: command, count 1, three address bytes low first, then the
        ' data byte. Only the EEPROM, FRAM and clock commands are accepted, each range checked
        ' against its own limits. Tokens are taken in order from the start address, one per
        ' address. A "--" token skips the write but still advances the address, so that location
        ' is left as it was. Returns the original FileStringa on success and "" on any error.
        Dim w_Address, h_Address, Address As UInteger
        Dim FileBuffer As StringBuilder6
        Dim TX_Buffer() As Byte
        Dim RX_Buffer() As Byte
        Dim SingleData, Retstring As String
        Dim rows() As String
        Dim singleByte As Byte
        Dim r As Integer
        Dim i As Integer

        Write_Memory = ""

        If WaitReady() = False Then Exit Function
        FileBuffer = New StringBuilder6
        RX_Buffer = Nothing
        ReDim TX_Buffer(4)

        ' Memoria non definita
        If IndirizzoHexStart = "" Or IndirizzoHexEnd = "" Then GoTo Uscita_Senza_Fine

        ' Assicurarsi che il file non sia vuoto
        If FileStringa = "" Then GoTo Uscita_Senza_Fine
        ' Conversione da HEX string a Integer e Software verification
        Address = CType("&H" & IndirizzoHexStart, UInteger)
        h_Address = CType("&H" & IndirizzoHexEnd, UInteger)
        'Se l'indirizzo più alto è minore di quello basso
        If h_Address < Address Then GoTo Uscita_Senza_Fine

        ' Se il programma non può scrivere in E2PROM 
        If BinaryCommand <> 5 And BinaryCommand <> Cmd_WR_FRAM And BinaryCommand <> Cmd_WR_CLOCK Then GoTo Uscita_Senza_Fine

        'Seleziona dove scrivere in base ad address
        If BinaryCommand = 5 Then
            ' Range EEPROM
            If h_Address > CType("&H" & CPU_Spec.DMRangeHigh, UInteger) Then GoTo Uscita_Senza_Fine
            If Address < CType("&H" & CPU_Spec.DMRangeLow, UInteger) Then GoTo Uscita_Senza_Fine
        End If

        If BinaryCommand = Cmd_WR_FRAM Then
            ' Range FRAM
            If h_Address > CType("&H" & I2CFram_Spec.FullRangeHigh, UInteger) Then GoTo Uscita_Senza_Fine
            If Address < CType("&H" & I2CFram_Spec.FullRangeLow, UInteger) Then GoTo Uscita_Senza_Fine
        End If

        If BinaryCommand = Cmd_WR_CLOCK Then
            ' Range RTC
            If h_Address > CType("&H" & I2CClock_Spec.FullRangeHigh, UInteger) Then GoTo Uscita_Senza_Fine
            If Address < CType("&H" & I2CClock_Spec.FullRangeLow, UInteger) Then GoTo Uscita_Senza_Fine
        End If

        ' Inizializzazione custom
        AbortFlag = False

        ' FileBuffer keeps the input before it is flattened, because that text is what is returned
        ' and then verified.
        FileBuffer = FileStringa

        Cursor.Current = Cursors.WaitCursor
        If AbsFlag = True Then FileStringa = RelativeMem(FileStringa, False)
        rows = Split(FileStringa, vbLf, -1, vbBinaryCompare)
        FileStringa = ""
        For i = 0 To rows.Count - 1
            Application.DoEvents()
            FileStringa = FileStringa & rows(i)
            If i <> rows.Count - 1 Then FileStringa = FileStringa & " "
        Next

        ' Lines are joined with spaces and then split on spaces, so line breaks carry no meaning.
        ' Every token left must be a hex byte or "--"; anything else makes the CUInt conversion
        ' throw.
        rows = Split(FileStringa, " ", -1, vbBinaryCompare)
        FileStringa = ""
        Cursor.Current = Cursors.Default

        ' Progress Bar e finestra modale per l'ABORT
        ProgressBar1.Minimum = CType(Address, Integer)
        ProgressBar1.Value = ProgressBar1.Minimum
        ProgressBar1.Maximum = CType(h_Address, Integer)
        Label1.Text = "0%"
        If ShowBar = True Then
            DialogReadWrite.Show()
            Application.DoEvents()
        End If

        ReDim TX_Buffer(5)
        w_Address = Address

        For r = 0 To CInt(Math.Min(rows.Count - 1, h_Address - Address))

            If rows(r) <> "--" Then
                singleByte = CByte(CUInt("&H" & rows(r)))

                TX_Buffer(0) = BinaryCommand
                TX_Buffer(1) = 1
                TX_Buffer(2) = CByte(w_Address Mod 256)                             ' LByte
                TX_Buffer(3) = CByte(Int(w_Address / 256) Mod 256)                  ' HByte
                TX_Buffer(4) = CByte(Int(w_Address / 65536) Mod 256)                ' EByte
                TX_Buffer(5) = singleByte


                ' Scrive il pacchetto con  spedito e aspetto la risposta  
                RX_Buffer = DirectCast(SendGetPacket(TX_Buffer), Byte())

                If RetStat < 0 Then GoTo Uscita_Senza_Fine

            End If

            Status_Message.Text = "Writing : " & w_Address

            If DialogReadWrite.Visible = True Then
                ProgressBar1.Value = CType(w_Address, Integer)
                Label1.Text = CType(Int((w_Address - ProgressBar1.Minimum) / (ProgressBar1.Maximum - ProgressBar1.Minimum) * 100), String) & "%"
            End If

            w_Address += 1
            Application.DoEvents()
        Next

        ' Trasferimento buffer  
        Write_Memory = FileBuffer

        ' Update bar status
        Status_Message.BackColor = Color.LightGreen
        Status_Message.Text = "Writing range: Done."
        ' Chiusura finestra di attesa o ritardo
        DialogReadWrite.Visible = False
        Application.DoEvents()

        F_Busy = False
        Exit Function

Uscita_Senza_Fine:
        FileBuffer = ""

        ' Chiusura finestra di attesa o ritardo
        DialogReadWrite.Visible = False
        Application.DoEvents()
        ' Update bar status
        Status_Message.BackColor = Color.Salmon
        Status_Message.Text = "Writing range: Error."
        F_Busy = False

    End Function

    ' scrive nelle zone ROM
    ' ATTENZIONE: la precisione il il controllo degli indirizzi è cruciale. Se uno solo degli indirizzi
    ' non rientra esattamente negli intervalli definiti non lo scrive !
    Public Function WriteRange_FLASH_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal FileStringa As String, ByVal AbsFlag As Boolean, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String
        Dim Stat As String

        WriteRange_FLASH_Mem = ""

        If IndirizzoHexStart = "" Or IndirizzoHexEnd = "" Then
            Exit Function
        End If

        ' Flash writes are accepted only when the whole range lies in the PM region; otherwise ""
        ' is returned without a message, so UM and CF addresses cannot be written here.
        If (CType("&H" & IndirizzoHexStart, UInteger) >= CType("&H" & CPU_Spec.PMRangeLow, UInteger)) And (CType("&H" & IndirizzoHexEnd, UInteger) <= CType("&H" & CPU_Spec.PMRangeHigh, UInteger)) Then

            ' Copia il contenuto destinato a FLASH in ROM
            WriteRange_FLASH_Mem = Write_ROM_Mem(IndirizzoHexStart, IndirizzoHexEnd, FileStringa, AbsFlag, ShowBar)

            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "FLASH", WriteRange_FLASH_Mem, AbsFlag, ShowBar)
            If Stat = "OK" Then
                If FormRisposta = True Then MsgBox("Memory Range Written OK !")
                WriteRange_FLASH_Mem = Stat
            Else
                If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                WriteRange_FLASH_Mem = ""
            End If

        End If

    End Function

    ' Funzione che carica nella porzione di programma (ROM) un file in formato HEX
    Public Function Write_ROM_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal FileStringa As StringBuilder6, ByVal AbsFlag As Boolean, ByVal ShowBar As Boolean) As String

        ' Flash is written as read, erase, write per erase block. Each block touching [wO, wE] is
        ' read whole, erased, and rewritten in WriteBlock chunks. New bytes come from the input
        ' for addresses in range, except "--"; every other byte comes from the data read back, so
        ' data outside the range in the same block survives. The read must come before the erase.
        Dim ErRow() As Boolean          ' Vettore che contiene la validità dei dati  FLASH sul canale di comunicazione e di un contatore di errori
        Dim wE, wO, h_Address, wA As UInteger
        Dim Buffer As StringBuilder6
        Dim TX_Buffer() As Byte
        Dim RX_Buffer() As Byte
        Dim FileBuffer() As Byte
        Dim SingleData, Retstring As String
        Dim rows() As String
        Dim singleByte As Byte

        Dim EraseStartFLASH As UInteger
        Dim EraseStopFLASH As UInteger
        Dim i As Integer
        Dim x, l, h As UInteger          ' Pacchetto, indice dei dati da scrivere e indice dei dati letti
        Dim PacketStartAddress, j As Double

        Write_ROM_Mem = ""

        If WaitReady() = False Then Exit Function
        Buffer = New StringBuilder6
        RX_Buffer = Nothing
        ReDim TX_Buffer(4)
        ' Pagine che conitene 32 bytes
        h_Address = Val(Funzioni_Device.CPU_Spec.EraseBlock) / Val(Funzioni_Device.CPU_Spec.WriteBlock)

        ' Memoria non definita
        If IndirizzoHexStart = "" Or IndirizzoHexEnd = "" Then GoTo Uscita_Senza_Fine

        wO = CType("&H" & IndirizzoHexStart, UInteger)
        wE = CType("&H" & IndirizzoHexEnd, UInteger)

        ' Assicurarsi che il file non sia vuoto
        If FileStringa = "" Then GoTo Uscita_Senza_Fine

        'Se l'indirizzo più alto è minore di quello basso
        If wE < wO Then GoTo Uscita_Senza_Fine

        'Se l'indirizzo più alto è maggiore del massimo accettabile 
        If wE > CType("&H" & CPU_Spec.PMRangeHigh, UInteger) Then GoTo Uscita_Senza_Fine

        ' Se il programma non può scrivere in ROM
        If wO < CType("&H" & CPU_Spec.PMRangeLow, UInteger) Then GoTo Uscita_Senza_Fine

        ' Inizializzazione custom
        AbortFlag = False

        ' Indirizzo che si trova a mutlipli di 32 bytes entro il quale è contenuto quello
        ' definito come wO
        EraseStartFLASH = Int(wO / Val(CPU_Spec.EraseBlock)) * Val(CPU_Spec.EraseBlock)
        ' The window is rounded out to whole erase blocks: with EraseBlock 64, wO = 1010h and wE =
        ' 1090h give 1000h to 10BFh.
        EraseStopFLASH = (Int(wE / Val(CPU_Spec.EraseBlock)) + 1) * Val(CPU_Spec.EraseBlock) - 1

        wA = EraseStartFLASH

        ' *** FLASH ***
        Buffer = FileStringa

        Cursor.Current = Cursors.WaitCursor

        ' Toglie eventuali carriage return all'iterno di file
        If AbsFlag = True Then FileStringa = RelativeMem(FileStringa, False)

        rows = Split(FileStringa, vbLf, -1, vbBinaryCompare)
        FileStringa = ""

        For i = 0 To rows.Count - 1
            Application.DoEvents()
            FileStringa = FileStringa & rows(i)
            If i <> rows.Count - 1 Then FileStringa = FileStringa & " "
        Next

        ' Fine
        rows = Split(FileStringa, " ", -1, vbBinaryCompare)
        FileStringa = ""

        Cursor.Current = Cursors.Default

        ' Progress Bar e finestra modale per l'ABORT
        ProgressBar1.Minimum = CType(EraseStartFLASH, Integer)
        ProgressBar1.Value = ProgressBar1.Minimum
        ProgressBar1.Maximum = CType(EraseStopFLASH + 1, Integer)
        Label1.Text = "0%"
        If ShowBar = True Then
            DialogReadWrite.Show()
            Application.DoEvents()
        End If

        ' Visualizza la progress Bar e avviso che è possibile chiudere la finestra
        ' facendo ABORT
        Do While wA <= EraseStopFLASH

            ' Se viene premuto abort
            If AbortFlag = True Then
                ' AbortFlag is checked only here, before a block is read and erased, so a click
                ' takes effect between blocks.
                Buffer = ""
                Write_ROM_Mem = ""
                GoTo Uscita_Senza_Fine
            End If

            ' Contatore
            h = 0

            ' Indirizzo di start, TX_Buffer, posizione del path in flash
            PacketStartAddress = Int(wA / Val(CPU_Spec.EraseBlock)) * Val(CPU_Spec.EraseBlock)

            ' Lettura della pagina corrente
            ReDim TX_Buffer(4)
            ' The whole erase block is read in one request, so EraseBlock must fit in a Byte and
            ' in one reply.
            TX_Buffer(0) = Cmd_RD_MEM
            TX_Buffer(1) = CByte(Val(CPU_Spec.EraseBlock))
            TX_Buffer(2) = CByte(PacketStartAddress Mod 256)
            TX_Buffer(3) = CByte(Int(PacketStartAddress / 256) Mod 256)
            TX_Buffer(4) = CByte(Int(PacketStartAddress / 65536) Mod 256)

            ' Legge i valori dal programmatore e ne verifica la coenrenza
            FileBuffer = DirectCast(SendGetPacket(TX_Buffer), Byte())

            If RetStat < 0 Then
                Buffer = ""
                GoTo Uscita_Senza_Fine
            End If

            ' Cancellazione pagina
            ' [Cmd_ER_ROM]
            TX_Buffer(0) = Cmd_ER_MEM
            TX_Buffer(1) = 1
            TX_Buffer(2) = CByte(PacketStartAddress Mod 256)
            TX_Buffer(3) = CByte(Int(PacketStartAddress / 256) Mod 256)
            TX_Buffer(4) = CByte(Int(PacketStartAddress / 65536) Mod 256)

            ' Legge i valori dal programmatore e ne verifica la coenrenza
            RX_Buffer = DirectCast(SendGetPacket(TX_Buffer), Byte())

            If RetStat < 0 Then GoTo Uscita_Senza_Fine

            ' h_Address holds EraseBlock / WriteBlock, the number of write chunks per erase block:
            ' 64 and 32 give 2, so EraseBlock should be a multiple of WriteBlock.
            For x = 1 To h_Address

                ' Alloca il buffer
                ReDim TX_Buffer(4 + Val(CPU_Spec.WriteBlock))

                For j = 0 To Val(CPU_Spec.WriteBlock) - 1

                    ' Indirizzo che interessa
                    h = CUInt(j + (x - 1) * Val(CPU_Spec.WriteBlock))

                    ' Se tra gli indirizzi da scrivere
                    If (wA >= wO And wA <= wE) Then
                        ' Legge dai dati da scrivere
                        If rows(l) <> "--" Then
                            ' Only addresses inside [wO, wE] consume input tokens, so the input
                            ' must hold exactly one token per address from wO to wE.
                            TX_Buffer(5 + j) = CByte("&H" & rows(l))
                        Else
                            TX_Buffer(5 + j) = FileBuffer(h)
                        End If

                        l += 1
                    Else
                        TX_Buffer(5 + j) = FileBuffer(h)
                    End If

                    h += 1
                    wA += 1
                Next

                ' Invio comando di scrittura
                TX_Buffer(0) = Cmd_WR_MEM
                ' Each chunk goes out as five header bytes plus WriteBlock data bytes, so
                ' WriteBlock may be at most 250 to keep BuildTxPacket's Byte length.
                TX_Buffer(1) = 1
                TX_Buffer(2) = CByte(PacketStartAddress Mod 256)
                TX_Buffer(3) = CByte(Int(PacketStartAddress / 256) Mod 256)
                TX_Buffer(4) = CByte(Int(PacketStartAddress / 65536) Mod 256)

                ' Legge i valori dal programmatore e ne verifica la coenrenza
                RX_Buffer = DirectCast(SendGetPacket(TX_Buffer), Byte())
                If RetStat < 0 Then GoTo Uscita_Senza_Fine
                ' The chunk address advances by WriteBlock while wA advanced one per byte, so both
                ' stay on the same position.
                PacketStartAddress += CType(CPU_Spec.WriteBlock, Double)

                Status_Message.Text = "Writing FLASH: " & wA

                If DialogReadWrite.Visible = True Then
                    ProgressBar1.Value = CType(wA, Integer)
                    Label1.Text = CType(Int((wA - ProgressBar1.Minimum) / (ProgressBar1.Maximum - ProgressBar1.Minimum) * 100), String) & "%"
                End If

                Application.DoEvents()

            Next

        Loop

        ' *****************************************************************
        ' Controllo della validità del file e copia su file se presente
        ' *****************************************************************

        ' Trasferimento buffer  
        Write_ROM_Mem = Buffer

        ' Update bar status
        Status_Message.BackColor = Color.LightGreen
        Status_Message.Text = "Writing FLASH range: Done."

        ' Chiusura finestra di attesa o ritardo
        DialogReadWrite.Visible = False
        Application.DoEvents()

        F_Busy = False
        Exit Function

Uscita_Senza_Fine:
        Buffer = ""

        ' Chiusura finestra di attesa o ritardo
        DialogReadWrite.Visible = False
        Application.DoEvents()
        ' Update bar status
        Status_Message.BackColor = Color.Salmon
        Status_Message.Text = "Writing FLASH range: Error."
        F_Busy = False

    End Function

    ' scrive nelle zone I2CEE
    ' ATTENZIONE: la precisione il il controllo degli indirizzi è cruciale. Se uno solo degli indirizzi
    ' non rientra esattamente negli intervalli definiti non lo scrive !
    Public Function WriteRange_I2CEE_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal FileStringa As String, ByVal AbsFlag As Boolean, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String
        Dim Stat As String

        WriteRange_I2CEE_Mem = ""

        If IndirizzoHexStart = "" Or IndirizzoHexEnd = "" Then Exit Function

        ' The whole range must lie inside the I2C EEPROM limits; otherwise "" is returned without
        ' a message.
        If (CType("&H" & IndirizzoHexStart, UInteger) >= CType("&H" & I2CEEprom_Spec.FullRangeLow, UInteger)) And (CType("&H" & IndirizzoHexEnd, UInteger) <= CType("&H" & I2CEEprom_Spec.FullRangeHigh, UInteger)) Then

            ' Copia il contenuto destinato a FLASH in I2CEE
            WriteRange_I2CEE_Mem = Write_I2CEE_Mem(IndirizzoHexStart, IndirizzoHexEnd, FileStringa, AbsFlag, ShowBar)
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "I2CEE", WriteRange_I2CEE_Mem, AbsFlag, ShowBar)
            If Stat = "OK" Then
                If FormRisposta = True Then MsgBox("Memory Range Written OK !")
                WriteRange_I2CEE_Mem = Stat
            Else
                If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                WriteRange_I2CEE_Mem = ""
            End If

        End If

    End Function

    ' Funzione che carica nella memoria I2C EEprom un file in formato HEX
    Public Function Write_I2CEE_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal FileStringa As StringBuilder6, ByVal AbsFlag As Boolean, ByVal ShowBar As Boolean) As String

        ' Same merge as Write_ROM_Mem but without an erase. Each WriteBufferLen page touching the
        ' range is read, merged with the input and written back in one Cmd_WR_I2CEE_P packet.
        ' Bytes of the page outside the range keep their value.
        Dim ErRow() As Boolean          ' Vettore che contiene la validità dei dati  FLASH sul canale di comunicazione e di un contatore di errori
        Dim wE, wO, h_Address, wA As UInteger
        Dim Buffer As StringBuilder6
        Dim TX_Buffer() As Byte
        Dim RX_Buffer() As Byte
        Dim FileBuffer() As Byte
        Dim SingleData, Retstring As String
        Dim rows() As String
        Dim singleByte As Byte
        Dim PageStartAddress As Double

        Dim EraseStartFLASH As UInteger
        Dim EraseStopFLASH As UInteger
        Dim i As Integer
        Dim x As UInteger
        Dim cnt As Double
        Dim dataToSend As Byte

        Write_I2CEE_Mem = ""

        If WaitReady() = False Then Exit Function
        ' Inizializzazione 
        Buffer = New StringBuilder6
        RX_Buffer = Nothing
        ReDim TX_Buffer(4)
        ' Pagine che conitene I2CEEprom_Spec.WriteBufferLen
        h_Address = 1

        ' Memoria non definita
        If IndirizzoHexStart = "" Or IndirizzoHexEnd = "" Then GoTo Uscita_Senza_Fine

        wO = CType("&H" & IndirizzoHexStart, UInteger)
        wE = CType("&H" & IndirizzoHexEnd, UInteger)

        ' Assicurarsi che il file non sia vuoto
        If FileStringa = "" Then GoTo Uscita_Senza_Fine

        'Se l'indirizzo più alto è minore di quello basso
        If wE < wO Then GoTo Uscita_Senza_Fine

        'Se l'indirizzo più alto è maggiore del massimo accettabile 
        If wE > CType("&H" & I2CEEprom_Spec.FullRangeHigh, UInteger) Then GoTo Uscita_Senza_Fine

        ' Se il programma non può scrivere in I2CEE
        If wO < CType("&H" & I2CEEprom_Spec.FullRangeLow, UInteger) Then GoTo Uscita_Senza_Fine

        ' Inizializzazione custom
        AbortFlag = False

        ' Indirizzo che si trova a mutlipli di I2CEEprom_Spec.WriteBufferLen bytes entro il quale è contenuto quello
        ' definito come wO
        EraseStartFLASH = Int(wO / Val(I2CEEprom_Spec.WriteBufferLen)) * Val(I2CEEprom_Spec.WriteBufferLen)
        ' With WriteBufferLen 32, wO = 0045h and wE = 0050h give the single page 0040h to 005Fh.
        EraseStopFLASH = (Int(wE / Val(I2CEEprom_Spec.WriteBufferLen)) + 1) * Val(I2CEEprom_Spec.WriteBufferLen) - 1
        ' Memorizza il primo byte di start
        wA = EraseStartFLASH

        ' *** FLASH ***
        Buffer = FileStringa

        Cursor.Current = Cursors.WaitCursor
        If AbsFlag = True Then FileStringa = RelativeMem(FileStringa, False)
        rows = Split(FileStringa, vbLf, -1, vbBinaryCompare)
        FileStringa = ""
        For i = 0 To rows.Count - 1
            Application.DoEvents()
            FileStringa = FileStringa & rows(i)
            If i <> rows.Count - 1 Then FileStringa = FileStringa & " "
        Next

        rows = Split(FileStringa, " ", -1, vbBinaryCompare)
        FileStringa = ""

        Cursor.Current = Cursors.Default

        ' Progress Bar e finestra modale per l'ABORT
        ProgressBar1.Minimum = CType(EraseStartFLASH, Integer)
        ProgressBar1.Value = ProgressBar1.Minimum
        ProgressBar1.Maximum = CType(EraseStopFLASH + 1, Integer)
        Label1.Text = "0%"
        If ShowBar = True Then
            DialogReadWrite.Show()
            Application.DoEvents()
        End If

        ' Visualizza la progress Bar e avviso che è possibile chiudere la finestra
        ' facendo ABORT
        Do While wA <= EraseStopFLASH

            ' Se viene premuto abort
            If AbortFlag = True Then
                Buffer = ""
                Write_I2CEE_Mem = ""
                GoTo Uscita_Senza_Fine
            End If

            ' Le pagine da I2CEEprom_Spec.WriteBufferLen
            PageStartAddress = Int(wA / Val(I2CEEprom_Spec.WriteBufferLen)) * Val(I2CEEprom_Spec.WriteBufferLen)

            ' Lettura della pagina corrente
            ReDim TX_Buffer(4)
            TX_Buffer(0) = Cmd_RD_I2CEE
            TX_Buffer(1) = CByte(Val(I2CEEprom_Spec.WriteBufferLen))
            TX_Buffer(2) = CByte(PageStartAddress Mod 256)
            TX_Buffer(3) = CByte(Int(PageStartAddress / 256) Mod 256)
            TX_Buffer(4) = CByte(Int(PageStartAddress / 65536) Mod 256)

            ' Legge i valori dal programmatore e ne verifica la coenrenza
            FileBuffer = DirectCast(SendGetPacket(TX_Buffer), Byte())

            If RetStat < 0 Then
                Buffer = ""
                GoTo Uscita_Senza_Fine
            End If

            ' The page goes out as five header bytes plus WriteBufferLen bytes, so WriteBufferLen
            ' may be at most 250, and it must also fit in one read reply.
            ReDim TX_Buffer(4 + Val(I2CEEprom_Spec.WriteBufferLen))

            For cnt = 0 To Val(I2CEEprom_Spec.WriteBufferLen) - 1

                dataToSend = 0

                ' Se tra gli indirizzi da scrivere
                If (wA >= wO And wA <= wE) Then
                    ' Legge dai dati da scrivere
                    If rows(x) <> "--" Then
                        ' x counts input tokens. As for flash, the input needs one token per
                        ' address from wO to wE.
                        dataToSend = CByte("&H" & rows(x))
                    Else
                        dataToSend = FileBuffer(CType(cnt, Integer))
                    End If
                    x = x + 1
                Else
                    dataToSend = FileBuffer(CType(cnt, Integer))
                End If

                TX_Buffer(5 + (cnt)) = dataToSend

                wA = wA + 1
            Next

            ' Invio comando di scrittura
            TX_Buffer(0) = Cmd_WR_I2CEE_P
            TX_Buffer(1) = 1
            TX_Buffer(2) = CByte(PageStartAddress Mod 256)
            TX_Buffer(3) = CByte(Int(PageStartAddress / 256) Mod 256)
            TX_Buffer(4) = CByte(Int(PageStartAddress / 65536) Mod 256)
            ' Legge i valori dal programmatore e ne verifica la coenrenza
            RX_Buffer = DirectCast(SendGetPacket(TX_Buffer), Byte())
            If RetStat < 0 Then GoTo Uscita_Senza_Fine
            PageStartAddress += Val(I2CEEprom_Spec.WriteBufferLen)

            Status_Message.Text = "Writing I2C EEprom: " & wA

            If DialogReadWrite.Visible = True Then
                ProgressBar1.Value = CType(wA, Integer)
                Label1.Text = CType(Int((wA - ProgressBar1.Minimum) / (ProgressBar1.Maximum - ProgressBar1.Minimum) * 100), String) & "%"
            End If

            Application.DoEvents()

        Loop


        ' *****************************************************************
        ' Controllo della validità del file e copia su file se presente
        ' *****************************************************************

        ' Trasferimento buffer  
        Write_I2CEE_Mem = Buffer

        ' Update bar status
        Status_Message.BackColor = Color.LightGreen
        Status_Message.Text = "Writing I2C EEprom range: Done."
        ' Chiusura finestra di attesa o ritardo
        DialogReadWrite.Visible = False
        Application.DoEvents()

        F_Busy = False
        Exit Function

Uscita_Senza_Fine:
        Buffer = ""

        ' Chiusura finestra di attesa o ritardo
        DialogReadWrite.Visible = False
        Application.DoEvents()
        ' Update bar status
        Status_Message.BackColor = Color.Salmon
        Status_Message.Text = "Writing I2C EEprom range: Error."
        F_Busy = False

    End Function

    ' Verifica che i dati della memoria siano coerenti 
    Public Function VerifyRangeDevMem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal Device As String, ByVal FileStringa As String, ByVal AbsFlag As Boolean, ByVal ShowBar As Boolean) As String
        ' Reads the range back from the device and compares it with FileStringa. Returns "OK" on a
        ' match; otherwise it returns a message starting with "Impossible to verify" or "Verify
        ' Error", or a list of "Error -" lines. Without AbsFlag the input is first converted by
        ' AbsoluteMem, using the region's high limit.
        Dim HighAddress, LowAddress As UInteger
        Dim Buffer As StringBuilder6
        Dim HighString, LowString, Stat As String
        Dim MaxLenPacket, i As Byte

        VerifyRangeDevMem = ""

        If FileStringa = "" Then
            VerifyRangeDevMem = "Impossible to verify - Null file range."
            Exit Function
        ElseIf IndirizzoHexStart = "" Or IndirizzoHexEnd = "" Then
            VerifyRangeDevMem = "Impossible to verify - File range is undefined."
            Exit Function
        End If

        MaxLenPacket = 0
        Buffer = New StringBuilder6
        Buffer = ""
        HighString = ""
        LowString = ""

        ' Legge l'integer
        LowAddress = CUInt("&H" & IndirizzoHexStart)
        HighAddress = CUInt("&H" & IndirizzoHexEnd)

        ' Selezione del tipo di memoria e delle relative sotto Aree
        If Device = "FLASH" Then
            If LowAddress >= CUInt("&H" & CPU_Spec.CFRangeLow) Then
                LowString = CPU_Spec.CFRangeLow
                HighString = CPU_Spec.CFRangeHigh
            ElseIf LowAddress >= CUInt("&H" & CPU_Spec.UMRangeLow) Then
                LowString = CPU_Spec.UMRangeLow
                HighString = CPU_Spec.UMRangeHigh
            Else
                LowString = CPU_Spec.PMRangeLow
                HighString = CPU_Spec.PMRangeHigh
            End If

            ' Seleziona la prima area di memoria utilizzata
            If LowAddress >= CUInt("&H" & CPU_Spec.PMRangeLow) And HighAddress <= CUInt("&H" & CPU_Spec.PMRangeHigh) Then HighString = CPU_Spec.PMRangeHigh
            If LowAddress >= CUInt("&H" & CPU_Spec.UMRangeLow) And HighAddress <= CUInt("&H" & CPU_Spec.UMRangeHigh) Then HighString = CPU_Spec.UMRangeHigh
            If LowAddress >= CUInt("&H" & CPU_Spec.CFRangeLow) And HighAddress <= CUInt("&H" & CPU_Spec.CFRangeHigh) Then HighString = CPU_Spec.CFRangeHigh

        End If

        If Device = "EEPROM" Then
            LowString = CPU_Spec.DMRangeLow
            HighString = CPU_Spec.DMRangeHigh
        End If

        If Device = "I2CEE" Then
            LowString = I2CEEprom_Spec.FullRangeLow
            HighString = I2CEEprom_Spec.FullRangeHigh
        End If

        If Device = "I2CFRAM" Then
            LowString = I2CFram_Spec.FullRangeLow
            HighString = I2CFram_Spec.FullRangeHigh
        End If

        Stat = ""
        ' The device read comes first; an empty result means the range was rejected or the read
        ' failed.
        Stat = ReadRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, Device, ShowBar, "")
        ' Condizoni di inseguimento errore
        If String.IsNullOrEmpty(Stat) = True Then
            VerifyRangeDevMem = "Impossible to verify - Reading range error."
            Exit Function
        End If

        If AbsFlag = False Then FileStringa = Funzioni_Device.AbsoluteMem(FileStringa, IndirizzoHexStart, IndirizzoHexEnd, HighString)

        ' Verifica della validità dei limiti di indirizzo definiti da IndirzzoHexStart,IndirizzoHexEnd
        If (CUInt("&H" & Funzioni_Device.LowRange(FileStringa))) < LowAddress Or (CUInt("&H" & Funzioni_Device.HighRange(FileStringa))) > HighAddress Then
            ' The file must not reach outside the requested range.
            VerifyRangeDevMem = "Impossible to verify - Insufficient file range."
            Exit Function
        End If

        ' Primitiva che controlla coppie di Memorie con lo stesso MaxPacketLen
        VerifyRangeDevMem = CompareABSStringsMemory(IndirizzoHexStart, IndirizzoHexEnd, FileStringa, Stat)

        Return VerifyRangeDevMem
    End Function

    ' Primitiva che esegue il confronto tra due memorie formato  ASCII HEX end positive
    ' DeviceString contiene campi di 16 bytes a partire da IndirizzoHexStart + l'eventuale "--"
    ' Il file e il Device hanno limiti di memoria diverso, e devono essere allineati per iniziare la comparazione
    Public Function CompareABSStringsMemory(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal Filestringa As String, ByVal Devicestringa As String) As String
        ' Both inputs use ReadRangeMem's dump format. File lines below the device's first address
        ' are skipped, and then both must have the same number of lines. Each differing line must
        ' hold the six-digit address and sixteen tokens. A "--" in the file matches any device
        ' value.
        Dim file_Address, Device_Address, count As UInteger
        Dim file_strings() As String
        Dim Device_strings() As String
        Dim file_words() As Object
        Dim Device_words() As Object
        Dim ErrorBuffer As String
        Dim num_row As UInteger
        Dim i, j As Integer

        CompareABSStringsMemory = ""

        ' Estrae i valori tra l'Indirizzo iniziale e finale
        Filestringa = Funzioni_Device.SegmentABSFile(Filestringa, IndirizzoHexStart, IndirizzoHexEnd)

        ' risale l'indice delle due stringhe riferite agli indirizzi definiti da IndirizzoHexStart 
        ' e finisce quando ie stringe di memorie hanno la stessa lunghezza
        num_row = 0
        file_strings = Split(Filestringa, vbLf, -1, vbBinaryCompare)
        Device_strings = Split(Devicestringa, vbLf, -1, vbBinaryCompare)

        ' A trailing vbLf leaves an empty last element; these are dropped so that the line counts
        ' compare.
        While file_strings(file_strings.Count - 1) = ""
            ReDim Preserve file_strings(file_strings.Count - 2)
        End While

        While Device_strings(Device_strings.Count - 1) = ""
            ReDim Preserve Device_strings(Device_strings.Count - 2)
        End While

        ' Lines are matched by their six-digit address, which assumes both inputs are in ascending
        ' address order.
        While ((CType("&H" & Mid(file_strings(num_row), 1, 6), UInteger) < CType("&H" & Mid(Device_strings(0), 1, 6), UInteger)) And num_row < (file_strings.Count - 1))
            num_row = num_row + 1
        End While

        ' Caso che le memorie a confronto siano diverse (comprende anche i linguaggi C)
        If ((file_strings.Count - num_row) <> Device_strings.Count) Then
            Return "Verify Error - Different intervals"
        End If

        ErrorBuffer = ""
        count = 0
        ' Confronto numeri[16] Val(Device_strings(i))
        For i = 0 To (Device_strings.Count - 1)
            ' Le due stringhe possono essere diverse se il DEVICE[i] = "--"
            If Device_strings(i) <> file_strings(num_row + i) Then
                ' Se gli indirizzi sono coerenti allora controlla il resto della comparazzione
                If Mid(Device_strings(i), 1, 6) = Mid(file_strings(num_row + i), 1, 6) Then
                    ' Adesso le locazioni sono uguali e procedo a comparare il resto della stringa
                    file_Address = CType("&H" & Mid(Device_strings(i), 1, 6), UInteger)
                    ' Suddivido la stringa estruendo le parole che si trovano come pari ai TAB della sorgente
                    Device_words = Split(Device_strings(i), " ", -1, vbBinaryCompare)
                    file_words = Split(file_strings(num_row + i), " ", -1, vbBinaryCompare)

                    ' 17 tokens means the address plus sixteen bytes.
                    If file_words.Count = 17 Then
                        For j = 1 To 16
                            If file_words(j) <> "--" Then
                                If file_words(j) <> Device_words(j) Then
                                    ErrorBuffer = ErrorBuffer & "Error - " & Funzioni_Device.Dec2Hex(CType(file_Address, Long), 6) & ": <" & Device_words(j) & "> (must be <" & file_words(j) & ">)." & vbNewLine
                                    count = count + 1
                                    ' Listing stops at the 11th mismatch, and "... more ..." is
                                    ' appended.
                                    If count > 10 Then
                                        Return (ErrorBuffer + "... more ..." + vbNewLine)
                                    End If
                                End If
                            End If
                            file_Address = file_Address + 1
                        Next
                    Else
                        Return "Verify Error - Format of reference line (starts at <" + Mid(file_strings(num_row + i), 1, 6) + ">) is invalid ."
                    End If
                Else
                    ' Se i campi non coincidono neanche tra gli indirizzi allora trova come differnziare il messaggio di errore
                    Return "Verify Error - Differents Address at " + Mid(file_strings(num_row + i), 1, 6) + "[" + Mid(Device_strings(i), 1, 6) + "]"
                End If
            Else
                ' Se le stringhe sono uguali allora verifica le righe successive
                file_Address += 16
            End If
        Next

        ' Sintetizzare il compare
        If (ErrorBuffer = "") Then
            Return "OK"
        Else
            Return ErrorBuffer
        End If

    End Function

    ' Invia un pacchetto e attende la risposta al comando inviato..
    ' Ritorna un array 0 di byte VUOTO se non andato a buon fine
    Public Function SendGetPacket(ByVal PacketData() As Byte) As System.Array
        ' Sends one framed command and waits for its reply. On success it returns the reply
        ' payload and sets RetStat to its length. When the port is closed, the frame is not built,
        ' or the read leaves RetStat negative, it returns the one-element rx_array instead.
        Dim CMD_Array(0) As Byte
        Dim rx_array(0) As Byte

        'Inizializza 
        RetStat = -2
        ' rx_array is a single zero byte, not an empty array. The RetStat tests in callers and
        ' ReadVersion's Length = 2 test are what tell a failed exchange apart.
        SendGetPacket = rx_array

        If _serialPort.IsOpen = False Then Exit Function
        CMD_Array = DirectCast(BuildTxPacket(PacketData), Byte())

        ' A framed packet always adds header, checksum and ETX, so a result no longer than the
        ' payload means no frame was built.
        If CMD_Array.Length <= PacketData.Length Then GoTo Uscita_Senza_Fine

        ' The receive handler appends into rx at RxByte_Counter and stops once F_RX_END is set.
        ' All three must be reset before the command goes out, or this reply would land after the
        ' previous one.
        ReDim rx(0)
        F_RX_END = False
        RxByte_Counter = 0

        ' Scrive il pacchetto con  comandi in uscita 
        SerialWrite(CMD_Array)

        ' Legge i valori dal programmatore e ne verifica la coenrenza
        rx = DirectCast(SerialRead(PacketData), Byte())

        If RetStat < 0 Then GoTo Uscita_Senza_Fine

        SendGetPacket = rx
        ' RetStat now holds the payload length; ReadRangeMem uses it as the number of bytes to
        ' consume.
        RetStat = CType(rx.Length, Short)

Uscita_Senza_Fine:

    End Function

    ''' <summary>
    ''' Builds the wire frame. It starts with two bytes equal to Cmd_RD_CLOCK, the same value as
    ''' STX, as a header. Then come the payload and one checksum byte, each prefixed with DLE when
    ''' it equals STX, ETX or DLE. A closing ETX ends it. The checksum makes payload plus checksum
    ''' sum to zero modulo 256: for the payload {0, 2} the sum is 2, the checksum is 254, and the
    ''' frame is 15 15 0 2 254 4.
    ''' </summary>
    Public Function BuildTxPacket(ByVal PacketData() As Byte) As System.Array
        Dim i As Short
        Dim Len As Byte
        Dim j As Byte
        Dim k As Byte
        Dim OutPacket() As Byte
        Dim ExtPacket() As Object

        ' Len is a Byte, so the payload must be at most 255 bytes; a longer array makes this
        ' conversion throw.
        Len = CType(PacketData.Length, Byte)

        ReDim OutPacket(Len)
        i = 0

        ' Calcola il totale
        BuildTxPacket = PacketData

        For j = 0 To (Len - 1)
            OutPacket(j) = PacketData(j)
            i = CType((i + OutPacket(j)) Mod &H100, Short)
        Next

        ' Aggiunge il checksum
        OutPacket(j) = CType((&H100 - i) Mod &H100, Byte)

        ' ExtPacket receives the escaped bytes; k ends as the number of entries actually used.
        ReDim ExtPacket(2 * Len)
        k = 0

        ' Aggiunge DLE prima dei caratteri di controllo
        For j = 0 To (Len)

            If OutPacket(j) = STX Or OutPacket(j) = ETX Or OutPacket(j) = DLE Then
                ExtPacket(k) = DLE
                k += 1
            End If

            ExtPacket(k) = OutPacket(j)
            k += 1

        Next

        ' Final layout: indexes 0 and 1 are the header, 2 to k+1 the escaped bytes, and k+2 the
        ' ETX. After the copy loop j equals k, so the ETX line writes index k+2.
        ReDim OutPacket(k + 2)
        OutPacket(0) = Cmd_RD_CLOCK
        OutPacket(1) = Cmd_RD_CLOCK
        For j = 0 To (k - 1)
            OutPacket(j + 2) = CType(ExtPacket(j), Byte)
        Next

        OutPacket(j + 2) = ETX

        Return OutPacket
    End Function

    ' Qualsiasi serial write  da qui è la out-out-out e se fallisce allora disconnette il dispositivo
    ' #####################################################################################################
    Public Sub SerialWrite(ByVal tx() As Byte)
        ' Any exception while writing is swallowed, so a failed write shows up only as a reply
        ' timeout in SerialRead.
        Try
            If _serialPort.IsOpen = True Then
                _serialPort.BaudRate = My.Settings.Bitrate
                ' Clearing both buffers before writing drops bytes left after an earlier ETX or a
                ' timed-out reply, so they cannot be mixed into the next reply.
                _serialPort.DiscardInBuffer()
                _serialPort.DiscardOutBuffer()
                _serialPort.Write(tx, 0, tx.Length)

                Led_TX.BackColor = Form_Terminal.LedColor_TX_On    'Accende il led colore rosso
                TimerLedOff_RxTx.Start()
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Waits for the receive handler to finish a frame, then splits rx into the echoed command, the
    ''' reply data and the checksum. The parameter is the raw payload passed to SendGetPacket, not
    ''' the framed packet; its length tells how many leading bytes of rx are the echo.
    ''' </summary>
    Public Function SerialRead(ByVal CMD_Array() As Byte) As System.Array

        Dim bVal As Byte
        Dim sChecksum As Short     ' Somma di check 
        Dim myArray() As Byte      ' Buffer temporaneo
        Dim i As Byte
        Dim RetVal(0) As Byte
        SerialRead = RetVal

        Try
            Application.DoEvents()

            bVal = 0
            TimeoutRx.Restart()

            Do
                If _serialPort.IsOpen = True Then                        ' Blink sul Form del led di Rx
                    If _serialPort.BytesToRead > 0 Then
                        Led_RX.BackColor = Form_Terminal.LedColor_RX_On
                        TimerLedOff_RxTx.Start()
                    End If
                End If
                ' Leaves when the port is closed, when more than 500 ms have passed since the last
                ' received byte, or when the handler has seen ETX.
                If _serialPort.IsOpen = False Or TimeoutRx.ElapsedMilliseconds > 500 Or F_RX_END = True Then Exit Do
                Application.DoEvents()
            Loop

            ' Any RetStat other than 1 means the frame was incomplete or carried an extra
            ' unescaped STX. The error LED is lit and the one-element RetVal is returned.
            If RetStat <> 1 Then
                Led_ERR.BackColor = Form_Terminal.LedColor_ERR_On
                Led_TX.BackColor = Form_Terminal.LedColor_TX_Off
                Led_RX.BackColor = Form_Terminal.LedColor_RX_Off
                Application.DoEvents()
                Return RetVal
            End If

            ' Expected layout of rx when there is an echo: the command payload as sent, then the
            ' reply data, then one checksum byte. With the payload {0, 2} and a two-byte reply,
            ' RxByte_Counter is 5 and myArray gets 5 - 2 - 1 = 2 bytes. The checksum covers echo
            ' and data, so their sum plus the checksum is zero modulo 256. RetStat stays -1 unless
            ' that checksum matches.
            RetStat = -1
            sChecksum = 0
            ' In primis, va scartato il buffer trasmesso

            ' Verifica la presenza dell'eco
            If RxByte_Counter > CMD_Array.Length - 1 Then             ' Se "eco" Then
                'Estrae il pacchetto
                If RxByte_Counter - 1 - CMD_Array.Length - 1 < 0 Then GoTo Uscita_Abort

                ' Somma i bytes del comando in uscita
                ReDim myArray(RxByte_Counter - 1 - CMD_Array.Length - 1)

                ' Somma L'eco dei bytes di risposta supponendo che l'eco sia uguale all'array in uscita
                For i = 0 To CMD_Array.Length - 1
                    If i <= rx.Length - 1 Then
                        sChecksum = CType((sChecksum + rx(i)) Mod &H100, Short)
                    Else
                        GoTo Uscita_Abort
                    End If
                Next

                ' i and bVal are Bytes. After the echo loop i equals the payload length, and after
                ' this loop bVal equals the data length; their sum, the checksum index, must stay
                ' below 256.
                For bVal = 0 To myArray.Length - 1
                    If CType(bVal + i, Byte) <= rx.Length - 1 Then
                        myArray(bVal) = rx(bVal + i)
                        sChecksum = CType((sChecksum + rx(bVal + i)) Mod &H100, Short)
                    Else
                        GoTo Uscita_Abort
                    End If
                Next

                If CType(bVal + i, Byte) <= rx.Length - 1 Then
                    If rx(CType(bVal + i, Byte)) = CType((&H100 - sChecksum) Mod &H100, Byte) Then
                        SerialRead = myArray
                        RetStat = CType(myArray.Length, Short)
                    Else
                        GoTo Uscita_Abort
                    End If
                End If
            Else
                ' La versione xxx non è associabile ad alcuna rela in uscita e quindi lo stato è EGUALE Ai bytes di ritorno
                ReDim myArray(0)
                ' Without an echo, the reply is taken as one data byte followed by its checksum.
                myArray(0) = rx(0)
                sChecksum = CType((sChecksum + rx(0)) Mod &H100, Short)

                If rx(1) = CType((&H100 - sChecksum) Mod &H100, Byte) Then
                    SerialRead = myArray
                    RetStat = CType(myArray.Length, Short)
                End If
            End If

            Led_ERR.BackColor = Form_Terminal.LedColor_ERR_Off
            Exit Function

Uscita_Abort:

            RetStat = -1
            Led_ERR.BackColor = Form_Terminal.LedColor_ERR_On
            Led_TX.BackColor = Form_Terminal.LedColor_TX_Off
            Led_RX.BackColor = Form_Terminal.LedColor_RX_Off
            Application.DoEvents()

            Return RetVal
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ' Gestisce tutti i messaggi di ingresso 
    ' Per come è costruita può ricevere due tipi di buffer e basta lo stato per distinguerli...
    Public Sub _serialPort_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles _serialPort.DataReceived

        ' Runs on the serial port's event thread, not the UI thread. It shares rx, RxByte_Counter,
        ' F_RX_END, F_DLE and RetStat with SerialRead, which polls them from the UI thread. It
        ' either counts sync bytes while F_INIT_SYNC is set, or unescapes one reply frame.
        Dim pktInit() As Byte
        Dim app As Byte
        Dim num As Byte
        Dim v_vol As Integer

        Try

            ' In sync mode only one byte is read per event and the rest stays in the port buffer.
            ' Ten consecutive bytes equal to Cmd_RD_CLOCK end sync mode; any other byte restarts
            ' the count from zero.
            If F_INIT_SYNC = True Then
                app = CType(sender.ReadByte, Byte)
                If app = Cmd_RD_CLOCK Then
                    SYNC_COUNT += 1
                    If SYNC_COUNT < 10 Then Exit Sub

                    ' Discarding here drops further sync bytes already queued, so they are not
                    ' taken as reply data.
                    sender.DiscardInBuffer()
                    SYNC_COUNT = 0
                    F_INIT_SYNC = False

                    ' Sends the version-read payload {Cmd_RD_VER, 2}, its checksum 254 and ETX
                    ' directly, without the two header bytes that BuildTxPacket adds.
                    ReDim pktInit(3)
                    pktInit(0) = Cmd_RD_VER
                    pktInit(1) = 2
                    pktInit(2) = 254
                    pktInit(3) = ETX

                    If sender.IsOpen = True Then sender.Write(pktInit, 0, 4)
                Else
                    SYNC_COUNT = 0
                End If
                Exit Sub
            End If

            ' TimeoutRx is also restarted for every received byte, so SerialRead's 500 ms limit
            ' counts from the last byte received rather than from the send.
            TimeoutRx.Restart()
            Do While _serialPort.BytesToRead > 0

                If _serialPort.IsOpen = False Or F_RX_END = True Then Exit Do

                num = CType(_serialPort.ReadByte(), Byte)

                Select Case num
                    Case DLE
                        If F_DLE = True Then
                            ' ReDim Preserve keeps the content already stored. A 257th stored byte
                            ' puts the index out of range, and the exception is shown in a message
                            ' box.
                            ReDim Preserve rx(255)
                            rx(RxByte_Counter) = num
                            RxByte_Counter += 1
                            F_DLE = False
                        Else
                            F_DLE = True
                        End If

                    Case STX
                        If F_DLE = True Then
                            ReDim Preserve rx(255)
                            rx(RxByte_Counter) = num
                            RxByte_Counter += 1
                            F_DLE = False
                        Else
                            ' An unescaped STX is framing: it is counted in RetStat and not
                            ' stored.
                            RetStat += 1
                        End If

                    Case ETX
                        If F_DLE = True Then
                            ReDim Preserve rx(255)
                            rx(RxByte_Counter) = num
                            RxByte_Counter += 1
                            F_DLE = False
                        Else
                            ' The closing ETX completes the frame. The handler returns at once, so
                            ' bytes after ETX stay unread until SerialWrite discards the input
                            ' buffer before the next send.
                            RetStat += 1
                            F_RX_END = True
                            Exit Sub    'ricevuto quando non attende risposta dato che sono
                        End If

                    Case Else
                        ' Se il software non è in volume di comunicazione non scrive in RX 
                        '   solo estrae lo stato necessario per gestire AbortRX (F_RX_End)
                        ReDim Preserve rx(255)
                        rx(RxByte_Counter) = num
                        RxByte_Counter += 1

                End Select

                TimeoutRx.Restart()

            Loop

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Delegate Sub SetColorCallback(ByVal color As Color)

    Public Sub Comando_Led_Rx(ByVal color As Color)

        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Form_Terminal.BarraDiStato.InvokeRequired Then
            ' Off the UI thread, the call is passed to the form's thread with Invoke, which waits
            ' until it has run there.
            Dim d As New SetColorCallback(AddressOf Comando_Led_Rx)
            Form_Terminal.Invoke(d, New Object() {color})
        Else
            Led_RX.BackColor = color
            Application.DoEvents()
            TimerLedOff_RxTx.Start()    ' Spegni il led tra un pò
        End If
    End Sub

    Public Sub TimerLedOff_RxTx_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLedOff_RxTx.Tick

        ' One-shot: the tick stops the timer and turns both LEDs off, and each send or received
        ' byte starts it again.
        TimerLedOff_RxTx.Stop()
        Led_RX.BackColor = Form_Terminal.LedColor_RX_Off
        Led_TX.BackColor = Form_Terminal.LedColor_TX_Off
        TimerLedOff_RxTx.Interval = K_IntervalloTimerOffLedRx
    End Sub

#End Region

#Region " -------------- G E S T I O N E   D I S P O S I T I V O ----------------- "

    ' Legge e ritorna il risultato relativo a tutte le informazioni presenti sto stato
    ' nel programmatore e aventi come riferimento il tipo di famiglia.
    ' Se la funzione è richiamata la prima volta o e chiamata dalla lettura del Device
    ' allora le informazioni sono sempre accurate.
    Public Sub Setup_Device_Info()
        ' Builds DeviceInfo as tab-aligned text; a field shows "*Err*" when its read leaves
        ' RetStat at zero or below. It stops after the version lines when the device ID cannot be
        ' read. Each read takes and releases F_Busy on its own.
        Dim info As String
        Dim Device_Ver As BootVersion

        ' Legge le informazioni di tutto il programmatore
        Device_Ver = New BootVersion
        Device_Ver = ReadVersion()

        ' *** Riconosce la famiglia  ***
        If RetStat > 0 Then
            DeviceInfo = "True BootVersion_Major = " & vbTab & Device_Ver.BootVersion_Major & vbNewLine
            DeviceInfo = DeviceInfo & "True BootVersion_Minor = " & vbTab & Device_Ver.BootVersion_Minor & vbNewLine
        Else
            DeviceInfo = "True BootVersion_Major = " & vbTab & "*Err*" & vbNewLine
            DeviceInfo = DeviceInfo & "True BootVersion_Minor = " & vbTab & "*Err*" & vbNewLine
        End If

        info = ReadDeviceID()
        If info = "" Or RetStat <= 0 Then
            RetStat = -1
            Exit Sub
        End If

        DeviceInfo = DeviceInfo & "True Device ID = " & vbTab & vbTab & info & " [" & CPU_Spec.CpuName & "]" & vbNewLine

        ' Se il Device ID è stato letto correttamente allora segue i comandi di lettura
        ' relativi. Al momento legge, a partire da dove descrito, le locazioni di memoria
        ' caratteristiche che poi devono essere lette indipendentemente da quale sia
        ' la presenza (tipo di memoria nel Device) o meno di uno o più delle seguenti
        ' sezioni della memoria.

        info = ReadDECValue_Device("0007F0", "4", True)     ' Serial Number
        ' The serial number read passes True, which is not "False", so it reads little-endian; the
        ' other fields pass False and read big-endian.
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "Serial Number = " & vbTab & vbTab & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Serial Number = " & vbTab & vbTab & "*Err*" & vbNewLine
        End If

        info = ReadDECValue_Device("0007FC", "2", False)    ' Manufacturer ID
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "Manufacturer ID = " & vbTab & vbTab & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Manufacturer ID = " & vbTab & vbTab & "*Err*" & vbNewLine
        End If

        info = ReadDECValue_Device("0007FE", "2", False)    ' Native Product ID
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "Native Product ID = " & vbTab & vbTab & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Native Product ID = " & vbTab & vbTab & "*Err*" & vbNewLine
        End If

        info = ReadDECValue_Device("000800", "2", False)    ' Current Product ID
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "Current Product ID = " & vbTab & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Current Product ID = " & vbTab & "*Err*" & vbNewLine
        End If

        info = ReadDECValue_Device("000802", "1", False)    ' Model
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "Model = " & vbTab & vbTab & vbTab & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Model = " & vbTab & vbTab & vbTab & "*Err*" & vbNewLine
        End If

        info = ReadDECValue_Device("000803", "1", False)    ' Version
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "Version = " & vbTab & vbTab & vbTab & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Version = " & vbTab & vbTab & vbTab & "*Err*" & vbNewLine
        End If

        info = ReadDECValue_Device("000804", "1", False)    ' Revision
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "Revision = " & vbTab & vbTab & vbTab & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Revision = " & vbTab & vbTab & vbTab & "*Err*" & vbNewLine
        End If

        info = ReadDECValue_Device("000805", "1", False)    ' Date
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "Date = " & vbTab & vbTab & vbTab & info & "."
        Else
            DeviceInfo = DeviceInfo & "Date = " & vbTab & vbTab & vbTab & "*Err*" & "."
        End If

        info = ReadDECValue_Device("000806", "1", False)
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & info & "."
        Else
            DeviceInfo = DeviceInfo & "*Err*" & "."
        End If

        info = ReadDECValue_Device("000807", "1", False)
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "20" & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "*Err*" & vbNewLine
        End If

        info = ReadDECValue_Device("000808", "2", False)    ' Application Device ID
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "Application Device ID = " & vbTab & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Application Device ID = " & vbTab & "*Err*" & vbNewLine
        End If

        info = ReadDECValue_Device("00080A", "1", False)
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "App. BootVersion_Major = " & vbTab & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "App. BootVersion_Major = " & vbTab & "*Err*" & vbNewLine
        End If

        info = ReadDECValue_Device("00080B", "1", False)
        If RetStat > 0 Then
            DeviceInfo = DeviceInfo & "App. BootVersion_Minor = " & vbTab & info & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "App. BootVersion_Minor = " & vbTab & "*Err*" & vbNewLine
        End If

        DeviceInfo = DeviceInfo & vbNewLine
        DeviceInfo = DeviceInfo & "================ I2C EEprom =================" & vbNewLine
        DeviceInfo = DeviceInfo & vbNewLine

        If List_I2CEEprom.Set_I2CEEprom(TipoI2CEEprom) = True Then
            DeviceInfo = DeviceInfo & "I2C EEprom Type = " & vbTab & I2CEEprom_Spec.Name & vbNewLine
            ' Size is High + 1 - Low: 0000h to 7FFFh gives 32768 bytes.
            DeviceInfo = DeviceInfo & "I2C EEprom Size = " & vbTab & CType(CType("&H" & I2CEEprom_Spec.FullRangeHigh, UInteger) + 1 - CType("&H" & I2CEEprom_Spec.FullRangeLow, UInteger), String) & " Bytes" & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Unused" & vbNewLine
        End If

        DeviceInfo = DeviceInfo & vbNewLine
        DeviceInfo = DeviceInfo & "================ I2C Fram =================" & vbNewLine
        DeviceInfo = DeviceInfo & vbNewLine

        If List_I2CFRAM.Set_I2CFram(TipoI2CFram) = True Then
            DeviceInfo = DeviceInfo & "I2C Fram Type = " & vbTab & I2CFram_Spec.Name & vbNewLine
            DeviceInfo = DeviceInfo & "I2C Fram Size = " & vbTab & CType(CType("&H" & I2CFram_Spec.FullRangeHigh, UInteger) + 1 - CType("&H" & I2CFram_Spec.FullRangeLow, UInteger), String) & " Bytes" & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Unused" & vbNewLine
        End If

        DeviceInfo = DeviceInfo & vbNewLine
        DeviceInfo = DeviceInfo & "================ I2C Clock =================" & vbNewLine
        DeviceInfo = DeviceInfo & vbNewLine
        If List_I2CCLOCK.Set_I2CClock(TipoI2CClock) = True Then
            DeviceInfo = DeviceInfo & "I2C Clock Type = " & vbTab & I2CClock_Spec.Name & vbNewLine
            DeviceInfo = DeviceInfo & "I2C Clock Size = " & vbTab & CType(CType("&H" & I2CClock_Spec.FullRangeHigh, UInteger) + 1 - CType("&H" & I2CClock_Spec.FullRangeLow, UInteger), String) & " Bytes" & vbNewLine
        Else
            DeviceInfo = DeviceInfo & "Unused" & vbNewLine
        End If
    End Sub

    ' Setup dei parametri CPU function of the Device found in the System by ReadDeviceID
    Public Sub Setup_CPU_Spec()
        ' Keys are matched case-insensitively. Unknown keys are ignored, and a key missing from
        ' the list leaves its field as it was.
        Dim Comando As List_CPU.Key_Value
        For Each Comando In List_CPU.CPU_Type
            Select Case UCase(Comando.Key)
                Case "CPUNAME"
                    CPU_Spec.CpuName = Comando.Value

                Case "PINCOUNT"
                    CPU_Spec.PinCount = Comando.Value

                Case "WRITEBLOCK"
                    CPU_Spec.WriteBlock = Comando.Value

                Case "READBLOCK"
                    CPU_Spec.ReadBlock = Comando.Value

                Case "ERASEBLOCK"
                    CPU_Spec.EraseBlock = Comando.Value

                Case "MAXPACKETSIZE"
                    CPU_Spec.MaxPacketSize = Comando.Value

                Case "PMRANGELOW"
                    CPU_Spec.PMRangeLow = Comando.Value

                Case "PMRANGEHIGH"
                    CPU_Spec.PMRangeHigh = Comando.Value

                Case "DMRANGELOW"
                    ' DM range limits keep only their low 16 bits before going to Dec2Hex with
                    ' width 6: 12ABCDh is reduced to ABCDh. The EEPROM address checks compare
                    ' against these reduced values.
                    CPU_Spec.DMRangeLow = Funzioni_Device.Dec2Hex(CType("&H" & Comando.Value, UInteger) And &HFFFF, 6)

                Case "DMRANGEHIGH"
                    CPU_Spec.DMRangeHigh = Funzioni_Device.Dec2Hex(CType("&H" & Comando.Value, UInteger) And &HFFFF, 6)

                Case "UMRANGELOW"
                    CPU_Spec.UMRangeLow = Comando.Value

                Case "UMRANGEHIGH"
                    CPU_Spec.UMRangeHigh = Comando.Value

                Case "CFRANGELOW"
                    CPU_Spec.CFRangeLow = Comando.Value

                Case "CFRANGEHIGH"
                    CPU_Spec.CFRangeHigh = Comando.Value

            End Select
        Next
    End Sub

    ' Setup dei parametri I2CEE function of the Device found in the System by ReadDeviceID
    Public Sub Setup_I2CEEprom_Spec()
        Dim Comando As List_I2CEEprom.Key_Value
        If (List_I2CEEprom.Set_I2CEEprom(TipoI2CEEprom) = True) Then
            For Each Comando In List_I2CEEprom.I2CEEprom_Type
                Select Case UCase(Comando.Key)

                    Case "NAME"
                        I2CEEprom_Spec.Name = Comando.Value

                    Case "PINCOUNT"
                        I2CEEprom_Spec.PinCount = Comando.Value

                    Case "WRITEBUFFERLEN"
                        I2CEEprom_Spec.WriteBufferLen = Comando.Value

                    Case "READBLOCK"
                        I2CEEprom_Spec.ReadBlock = Comando.Value

                    Case "MAXPACKETSIZE"
                        I2CEEprom_Spec.MaxPacketSize = Comando.Value

                    Case "FULLRANGELOW"
                        I2CEEprom_Spec.FullRangeLow = Comando.Value

                    Case "FULLRANGEHIGH"
                        I2CEEprom_Spec.FullRangeHigh = Comando.Value

                    Case "INTERNALNUMPAGES"
                        I2CEEprom_Spec.InternalNumPages = Comando.Value

                End Select

            Next
        End If
    End Sub


    ' Setup dei parametri I2C FRAM function of the Device found in the System by ReadDeviceID
    Public Sub Setup_I2CFram_Spec()
        Dim Comando As List_I2CFRAM.Key_Value
        If List_I2CFRAM.Set_I2CFram(TipoI2CFram) = True Then
            For Each Comando In List_I2CFRAM.I2CFram_Type
                Select Case UCase(Comando.Key)

                    Case "NAME"
                        I2CFram_Spec.Name = Comando.Value

                    Case "PINCOUNT"
                        I2CFram_Spec.PinCount = Comando.Value

                    Case "WRITEBUFFERLEN"
                        I2CFram_Spec.WriteBufferLen = Comando.Value

                    Case "READBLOCK"
                        I2CFram_Spec.ReadBlock = Comando.Value

                    Case "MAXPACKETSIZE"
                        I2CFram_Spec.MaxPacketSize = Comando.Value

                    Case "FULLRANGELOW"
                        I2CFram_Spec.FullRangeLow = Comando.Value

                    Case "FULLRANGEHIGH"
                        I2CFram_Spec.FullRangeHigh = Comando.Value

                    Case "INTERNALNUMPAGES"
                        I2CFram_Spec.InternalNumPages = Comando.Value

                End Select

            Next
        End If
    End Sub

    Public Sub Setup_I2CClock_Spec()
        Dim Comando As List_I2CCLOCK.Key_Value
        If List_I2CCLOCK.Set_I2CClock(TipoI2CClock) = True Then
            For Each Comando In List_I2CCLOCK.I2CClock_Type
                Select Case UCase(Comando.Key)

                    Case "NAME"
                        I2CClock_Spec.Name = Comando.Value

                    Case "PINCOUNT"
                        I2CClock_Spec.PinCount = Comando.Value

                    Case "WRITEBUFFERLEN"
                        I2CClock_Spec.WriteBufferLen = Comando.Value

                    Case "READBLOCK"
                        I2CClock_Spec.ReadBlock = Comando.Value

                    Case "MAXPACKETSIZE"
                        I2CClock_Spec.MaxPacketSize = Comando.Value

                    Case "FULLRANGELOW"
                        I2CClock_Spec.FullRangeLow = Comando.Value

                    Case "FULLRANGEHIGH"
                        I2CClock_Spec.FullRangeHigh = Comando.Value

                    Case "INTERNALNUMPAGES"
                        I2CClock_Spec.InternalNumPages = Comando.Value

                End Select

            Next
        End If
    End Sub

    Public Sub ExitDevice()
        Dim tx() As Byte
        Dim Device_Ver As BootVersion

        If WaitReady() = False Then Exit Sub

        ReDim tx(1)

        Device_Ver = ReadVersion_FromTimer()
        ' Cmd_EXIT is sent with a zero byte and repeated while the version read returns a version
        ' or RetStat is positive.
        Do While Device_Ver.BootVersion_Major <> "" Or RetStat > 0

            tx(0) = Cmd_EXIT
            tx(1) = 0

            SendGetPacket(tx)
            Device_Ver = ReadVersion_FromTimer()

        Loop

        F_Busy = False
    End Sub

    ' Cerca un intervallo di dati cancellandolo tenendo conto dei boundary della pagina di Cancellazione
    Public Function EraseRange_FLASH_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String

        ' Erasing is filling with FF and then verifying. Returns the filled range after
        ' AbsoluteMem when the verify gives "OK", and "" when it does not. The other Erase and
        ' Fill functions follow the same pattern with their own device name and high limit.
        Dim Stat As String
        Dim Buff As String

        Buff = Fill_Memory(IndirizzoHexStart, IndirizzoHexEnd, "FLASH", "FF", ShowBar)

        If Buff <> "" Then
            ' The fill buffer has no addresses, so AbsFlag False makes the verify convert it
            ' first.
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "FLASH", Buff, False, ShowBar)

            If Stat <> "" Then
                If Stat = "OK" Then

                    ' Mette i blocchi mancanti in conto all'indirizzo massimo e minimo
                    Buff = AbsoluteMem(Buff, IndirizzoHexStart, IndirizzoHexEnd, CPU_Spec.PMRangeHigh)
                    If FormRisposta = True Then MsgBox("Memory Range Erased OK !")

                Else
                    ' Se ha trovato errori di coerenza allora esce
                    If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                    Buff = ""
                End If
            End If
        End If

        Return Buff

    End Function

    Public Function FillRange_FLASH_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal ValoreHexFill As String, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String

        Dim Stat As String
        Dim Buff As String

        Buff = Fill_Memory(IndirizzoHexStart, IndirizzoHexEnd, "FLASH", ValoreHexFill, ShowBar)

        If Buff <> "" Then
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "FLASH", Buff, False, ShowBar)

            If Stat <> "" Then
                If Stat = "OK" Then

                    ' Mette i blocchi mancanti in conto all'indirizzo massimo e minimo
                    Buff = AbsoluteMem(Buff, IndirizzoHexStart, IndirizzoHexEnd, CPU_Spec.PMRangeHigh)
                    If FormRisposta = True Then MsgBox("Memory Range Filled OK !")

                Else
                    ' Se ha trovato errori di coerenza allora esce
                    If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                    Buff = ""
                End If
            End If
        End If

        Return Buff

    End Function

    Public Function EraseRange_EEPROM_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String

        Dim Stat As String
        Dim Buff As String

        Buff = Fill_Memory(IndirizzoHexStart, IndirizzoHexEnd, "EEPROM", "FF", ShowBar)

        If Buff <> "" Then
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "EEPROM", Buff, False, ShowBar)

            If Stat <> "" Then
                If Stat = "OK" Then

                    ' Mette i blocchi mancanti in conto all'indirizzo massimo e minimo
                    Buff = AbsoluteMem(Buff, IndirizzoHexStart, IndirizzoHexEnd, CPU_Spec.DMRangeHigh)
                    If FormRisposta = True Then MsgBox("Memory Range Erased OK !")

                Else
                    ' Se ha trovato errori di coerenza allora esce
                    If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                    Buff = ""
                End If
            End If
        End If

        Return Buff

    End Function

    Public Function FillRange_EEPROM_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal ValoreHexFill As String, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String

        Dim Stat As String
        Dim Buff As String

        Buff = Fill_Memory(IndirizzoHexStart, IndirizzoHexEnd, "EEPROM", ValoreHexFill, ShowBar)

        If Buff <> "" Then
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "EEPROM", Buff, False, ShowBar)

            If Stat <> "" Then
                If Stat = "OK" Then

                    ' Mette i blocchi mancanti in conto all'indirizzo massimo e minimo
                    Buff = AbsoluteMem(Buff, IndirizzoHexStart, IndirizzoHexEnd, CPU_Spec.DMRangeHigh)
                    If FormRisposta = True Then MsgBox("Memory Range Filled OK !")

                Else
                    ' Se ha trovato errori di coerenza allora esce
                    If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                    Buff = ""
                End If
            End If
        End If

        Return Buff

    End Function

    Public Function EraseRange_I2CEE_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String

        Dim Stat As String
        Dim Buff As String

        Buff = Fill_Memory(IndirizzoHexStart, IndirizzoHexEnd, "I2CEE", "FF", ShowBar)

        If Buff <> "" Then
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "I2CEE", Buff, False, ShowBar)

            If Stat <> "" Then
                If Stat = "OK" Then

                    ' Mette i blocchi mancanti in conto all'indirizzo massimo e minimo
                    Buff = AbsoluteMem(Buff, IndirizzoHexStart, IndirizzoHexEnd, I2CEEprom_Spec.FullRangeHigh)
                    If FormRisposta = True Then MsgBox("Memory Range Erased OK !")

                Else
                    ' Se ha trovato errori di coerenza allora esce
                    If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                    Buff = ""
                End If
            End If
        End If

        Return Buff

    End Function

    Public Function FillRange_I2CEE_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal ValoreHexFill As String, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String

        Dim Stat As String
        Dim Buff As String

        Buff = Fill_Memory(IndirizzoHexStart, IndirizzoHexEnd, "I2CEE", ValoreHexFill, ShowBar)

        If Buff <> "" Then
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "I2CEE", Buff, False, ShowBar)

            If Stat <> "" Then
                If Stat = "OK" Then

                    ' Mette i blocchi mancanti in conto all'indirizzo massimo e minimo
                    Buff = AbsoluteMem(Buff, IndirizzoHexStart, IndirizzoHexEnd, I2CEEprom_Spec.FullRangeHigh)
                    If FormRisposta = True Then MsgBox("Memory Range Filled OK !")

                Else
                    ' Se ha trovato errori di coerenza allora esce
                    If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                    Buff = ""
                End If
            End If
        End If

        Return Buff

    End Function

    Public Function EraseRange_I2CFRAM_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String

        Dim Stat As String
        Dim Buff As String

        Buff = Fill_Memory(IndirizzoHexStart, IndirizzoHexEnd, "I2CFRAM", "FF", ShowBar)

        If Buff <> "" Then
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "I2CFRAM", Buff, False, ShowBar)

            If Stat <> "" Then
                If Stat = "OK" Then

                    ' Mette i blocchi mancanti in conto all'indirizzo massimo e minimo
                    Buff = AbsoluteMem(Buff, IndirizzoHexStart, IndirizzoHexEnd, I2CFram_Spec.FullRangeHigh)
                    If FormRisposta = True Then MsgBox("Memory Range Erased OK !")

                Else
                    ' Se ha trovato errori di coerenza allora esce
                    If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                    Buff = ""
                End If
            End If
        End If

        Return Buff

    End Function

    Public Function FillRange_I2CFRAM_Mem(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal ValoreHexFill As String, ByVal ShowBar As Boolean, ByVal FormRisposta As Boolean) As String

        Dim Stat As String
        Dim Buff As String

        Buff = Fill_Memory(IndirizzoHexStart, IndirizzoHexEnd, "I2CFRAM", ValoreHexFill, ShowBar)

        If Buff <> "" Then
            Stat = VerifyRangeDevMem(IndirizzoHexStart, IndirizzoHexEnd, "I2CFRAM", Buff, False, ShowBar)

            If Stat <> "" Then
                If Stat = "OK" Then

                    ' Mette i blocchi mancanti in conto all'indirizzo massimo e minimo
                    Buff = AbsoluteMem(Buff, IndirizzoHexStart, IndirizzoHexEnd, I2CFram_Spec.FullRangeHigh)
                    If FormRisposta = True Then MsgBox("Memory Range Filled OK !")

                Else
                    ' Se ha trovato errori di coerenza allora esce
                    Buff = ""
                    If FormRisposta = True Then MsgBox(Stat, MsgBoxStyle.Critical)
                End If
            End If
        End If

        Return Buff

    End Function

    ' Primitiva che riempie un area della memoria con il valore esadecimale richiesto
    Public Function Fill_Memory(ByVal IndirizzoHexStart As String, ByVal IndirizzoHexEnd As String, ByVal Device As String, ByVal ValoreHexFill As String, ByVal ShowBar As Boolean) As String

        ' Builds one token per address: ValoreHexFill repeated, 16 per line, spaces between tokens
        ' and vbLf between lines, with nothing after the last. 19 bytes give one line of 16 tokens
        ' and one of 3. Returns what the write function returns, or "" for an unknown device.
        Fill_Memory = ""

        If IndirizzoHexStart = "" Or IndirizzoHexEnd = "" Then Exit Function

        ' Inizializzazione 
        Dim h_Address As UInteger
        Dim w_Address As UInteger
        Dim HighAddr As UInteger
        Dim LowAddr As UInteger
        Dim RangeAddr As UInteger
        Dim Buffer As New StringBuilder6

        LowAddr = CType("&H" & IndirizzoHexStart, UInteger)
        HighAddr = CType("&H" & IndirizzoHexEnd, UInteger)
        ' The end must not be below the start, or this UInteger subtraction overflows.
        RangeAddr = HighAddr - LowAddr + 1


        '*** FLASH ***
        Buffer = ""
        For w_Address = 1 To RangeAddr

            Buffer = Buffer & ValoreHexFill
            If (w_Address Mod 16 = 0) Then
                If w_Address < RangeAddr Then Buffer = Buffer & vbLf
            Else
                If w_Address < RangeAddr Then Buffer = Buffer & " "
            End If

        Next

        If Device = "FLASH" Then Fill_Memory = Write_ROM_Mem(IndirizzoHexStart, IndirizzoHexEnd, Buffer, False, ShowBar)
        ' EEPROM and FRAM go through Write_Memory with the literal commands 5 and 14, equal to
        ' Cmd_WR_EE and Cmd_WR_FRAM.
        If Device = "EEPROM" Then Fill_Memory = Write_Memory(IndirizzoHexStart, IndirizzoHexEnd, 5, Buffer, False, ShowBar)
        If Device = "I2CEE" Then Fill_Memory = Write_I2CEE_Mem(IndirizzoHexStart, IndirizzoHexEnd, Buffer, False, ShowBar)
        If Device = "I2CFRAM" Then Fill_Memory = Write_Memory(IndirizzoHexStart, IndirizzoHexEnd, 14, Buffer, False, ShowBar)

    End Function

    ' Finestra che visualizza il progresso in tempo reale con la possibilità di interrompere il ciclo di Lavoro
    Public Sub Setup_ProgressBar_Form()

        ' Setup 
        DialogReadWrite.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
        DialogReadWrite.AutoSize = True
        DialogReadWrite.FormBorderStyle = Windows.Forms.FormBorderStyle.None


        ' Setup della progress bar
        ProgressBar1.Width = 400
        ' The bar height reuses K_IntervalloTimerOffLedRx, so it is 50 pixels. The button is as
        ' tall as the bar and twice as wide.
        ProgressBar1.Height = K_IntervalloTimerOffLedRx
        ProgressBar1.Top = 0
        ProgressBar1.Left = 0

        ' Setup del pulsante
        Button1.Height = ProgressBar1.Height
        Button1.Width = 2 * ProgressBar1.Height
        Button1.Top = ProgressBar1.Top
        Button1.Text = "ABORT"

        ' Setup della Form di visualizzazione del progresso
        DialogReadWrite.ClientSize = ProgressBar1.Size + Button1.Size

        ' Setup Label
        ProgressBar1.Controls.Add(Label1)

        With Label1
            ' Automatically sets the size for the control
            .AutoSize = True
            .BackColor = Color.White
            .ForeColor = Color.Black

            ' Set the font, add the FontStyle boldface.
            .Font = New Font(Label1.Font, FontStyle.Bold)
            .Top = 18
            .Left = 181

            .Text = "100%"
        End With

        ' Add the controls to the form.
        DialogReadWrite.Controls.Add(ProgressBar1)
        DialogReadWrite.Controls.Add(Button1)

        ' Move the controls to respective locations
        Button1.Left = ProgressBar1.Right

        ' Set the form location
        DialogReadWrite.StartPosition = FormStartPosition.CenterScreen
        DialogReadWrite.TopMost = True
    End Sub

    ' Gestione degli stati allo scoccare dell'evento scelto dall'utente
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles Button1.Click
        ' The running loop sees the abort only at its next AbortFlag check.
        AbortFlag = True
    End Sub

    ' Read time in modo che ritorna in un DATEANDTIME standard il valore sulla CPU
    ' Note: il codice GetDateAndTime dall'RTC come il Set si porta dietro la logica data in ingresso nella
    ' modalità BCD e che è valutata dall'apparecchiatura di impianto. All'interno della funzione sono estratte tutte le
    ' funzioni e opzioni previste dalla Maxim
    Public Function ReadClock(ByVal ClockString As String) As DATEANDTIME
        ' ClockString holds space-separated hex register bytes. Index 1 is seconds, 2 minutes, 3
        ' hours, 4 weekday with status bits, 5 date, 6 month and 7 year; index 0 is not read, and
        ' fewer than eight tokens make an index throw. Booleans come from bit masks, with any
        ' nonzero value giving True.
        Dim strArray() As String
        Dim reg As Integer
        Dim RetVal As DATEANDTIME
        'Appoggio

        ReadClock = New DATEANDTIME

        ' Forza l'esecuzione da parte del sistema degli eventi pendenti
        Application.DoEvents()

        ' An empty string returns an all-empty DATEANDTIME.
        If String.IsNullOrEmpty(ClockString.ToString) = True Then Exit Function

        strArray = Split(ClockString.ToString, " ", -1, vbBinaryCompare)

        ' Estrae il byte e fissa tutti i limiti che emergono.
        ' The Year Register contains the year in BCD format from 00 to 99

        With ReadClock
            ' The Century Bit is bit 6 of register 05h. 
            ' The century increments when the Year Register rolls over from 99 to 00.
            ' The  Century in CPU is defined on bit 5 of the Month register 
            .Year = "20" + strArray(7)

            ' The Month Register contains the month in BCD format. When the month rolls over from 12 to 01,
            ' a carry is generated. The Month Register reads from 01 to 12.
            ' Setto al massimo 12 per tenere anno bisestile.
            reg = CInt("&H" & Mid(strArray(6), 1, 1)) And &H1
            ' Month keeps one bit of the upper digit: "32" gives 1 and 2, so "12", while bit 20h
            ' of the same byte sets LeapYear.
            .Month = Trim(Str(reg)) + Mid(strArray(6), 2, 1)

            ' The Date Register contains the date in BCD format. When the date rolls over at the end of the
            ' month (dependent on month and year), the Month Register is incremented and the
            ' Date Register rolls over from the last date of any particular month to 01.
            .Day = strArray(5)
            ' It is linked to the appropiate Month registers

            ' The range of the Day Register is 01 to 07. The Day Register increments at midnight. Values that correspond
            ' to the day of week are user defined but must be sequential (i.e., if 1 equals Sunday, then 2
            ' equals Monday, and 3 equals Tuesday, etc.). 
            ' Per esempio nel codice che implementato definisce per la
            ' valutazione Lunedi come giorno di invio impianto (underkey !), per identificare l'esatto giorno
            ' della week, viene valutata la stessa in ingresso da impianto:
            reg = CInt("&H" & strArray(4)) And &H7
            ' Weekday byte "2B": the low three bits give 3, 20h sets OscRun, 10h is clear so
            ' PwrFail is False, and 08h sets VbattEnable.
            .DayOfWeek = Trim(Str(reg))

            ' The Hours Register contains the hour in either 12-hour or 24-hour mode. Bit 6 of the
            ' Hours Register is defined as the 12-hour or 24-hour mode select bit. When high,
            ' the 12-hour mode is selected. In the 12-hour mode, bit 5 is the PM/AM bit with logic
            ' high being PM. The Hours Register is expressed in either 12-hour or 24-hour mode, in BCD
            .Mode12H = CInt("&H" & strArray(3)) And &H40 'If on, then define 12h MODE
            ' Hours byte "65" has 40h set, so 12-hour mode applies: the upper digit keeps one bit,
            ' giving "05", and 20h sets PM.
            If .Mode12H = True Then
                reg = CInt("&H" & Mid(strArray(3), 1, 1)) And &H1
                .Hours = Trim(Str(reg)) + Mid(strArray(3), 2, 1)
                .PM = CInt("&H" & strArray(3)) And &H20
            Else
                .Hours = strArray(3)
            End If

            ' The Minutes Register contains the minutes in BCD format from 00 to 59. The Minutes Register
            ' increments at the rollover of Seconds Register
            .Minutes = strArray(2)

            ' The Seconds Register contains the seconds in BCD format from 00 to 59. The CH bit in
            ' the Seconds Register is the clock halt flag. When set to a logic 1, the oscillator is disabled. When
            ' set to a logic 0, the oscillator is enabled
            ' Setto al massimo 7 
            reg = CInt("&H" & Mid(strArray(1), 1, 1)) And &H7
            ' Seconds byte "A5": the upper digit And 7 gives 2, so "25", and 80h sets OscEnabled.
            .Seconds = Trim(Str(reg)) + Mid(strArray(1), 2, 1)

            '-------------- ANNO BISESTILE
            .LeapYear = CInt("&H" & strArray(6)) And &H20
            '-------------- OSCILLATOR 
            .OscEnabled = CInt("&H" & strArray(1)) And &H80     'True=Disabled False=Enabled
            .OscRun = CInt("&H" & strArray(4)) And &H20         'True=Running
            '-------------- IMPIANTO -----------
            .PwrFail = CInt("&H" & strArray(4)) And &H10        'True=Yes PowerFail
            .VbattEnable = CInt("&H" & strArray(4)) And &H8     'True=Vbat ENABLED

        End With
    End Function

    Public Function SetClock(ByVal ClockSettings As DATEANDTIME) As String
        ' Costruisce una linea di parametri
        Dim Param As String = ""
        Dim ParamInt As Integer = 0
        Dim ParamMonth As Integer

        ' Verifica la validità dei bit e se corretta allora scrive nel device
        If (ClockSettings.Year Is Nothing) Then
            Return Param
        End If
        If (ClockSettings.Month Is Nothing) Then
            Return Param
        End If
        If (ClockSettings.Day Is Nothing) Then
            Return Param
        End If
        If (ClockSettings.DayOfWeek Is Nothing) Then
            Return Param
        End If
        If (ClockSettings.Hours Is Nothing) Then
            Return Param
        End If
        If (ClockSettings.Minutes Is Nothing) Then
            Return Param
        End If
        If (ClockSettings.Seconds Is Nothing) Then
            Return Param
        End If

        ' These three are forced, so the 12-hour branch below never runs from this function and PM
        ' is never encoded.
        ClockSettings.OscEnabled = True
        ClockSettings.VbattEnable = True
        ClockSettings.Mode12H = False

        ' ######################### CAMPO SECONDI ###############################################################
        If (CInt(ClockSettings.Seconds) > 59) Then ClockSettings.Seconds = "59"
        If (CInt(ClockSettings.Seconds) < 0) Then ClockSettings.Seconds = "00"
        ' The decimal digits are read as hex and 80h is added: "45" becomes 45h + 80h = C5h.
        If (ClockSettings.OscEnabled) Then ClockSettings.Seconds = Dec2Hex(CType(CInt("&H" & ClockSettings.Seconds) + &H80, Long), 2)
        Param = Param + ClockSettings.Seconds

        ' ######################### CAMPO MINUTI ################################################################
        If (CInt(ClockSettings.Minutes) > 59) Then ClockSettings.Minutes = "59"
        If (CInt(ClockSettings.Minutes) < 0) Then ClockSettings.Minutes = "00"
        Param = Param + " " + ClockSettings.Minutes

        ' ######################### CAMPO ORE ###################################################################
        If (ClockSettings.Mode12H) Then
            If (CInt(ClockSettings.Hours) > 11) Then ClockSettings.Hours = "11"
            If (CInt(ClockSettings.Hours) < 0) Then ClockSettings.Hours = "00"
            ParamInt = CInt("&H" + ClockSettings.Hours)
            If (ClockSettings.PM = True) Then ParamInt = ParamInt + &H20
            ParamInt = ParamInt + &H40
            ClockSettings.Hours = Dec2Hex(CType(ParamInt, Long), 2)
        Else
            If (CInt(ClockSettings.Hours) > 23) Then ClockSettings.Hours = "23"
            If (CInt(ClockSettings.Hours) < 0) Then ClockSettings.Hours = "00"
        End If
        Param = Param + " " + ClockSettings.Hours

        ' ######################### CAMPO SETTIMANA ##############################################################
        ' First Day = Monday
        If (CInt(ClockSettings.DayOfWeek) > 7) Then ClockSettings.DayOfWeek = "07"
        If (CInt(ClockSettings.DayOfWeek) < 1) Then ClockSettings.DayOfWeek = "01"
        ' Weekday is clamped to 1 to 7 and gets 08h added: "01" becomes "09".
        If (ClockSettings.VbattEnable = True) Then ClockSettings.DayOfWeek = Dec2Hex(CType(CInt("&H" & ClockSettings.DayOfWeek) + &H8, Long), 2)
        Param = Param + " " + ClockSettings.DayOfWeek

        ' ######################### CAMPO ANNO   #################################################################
        ' The Range of CPU years starts from 2014 up to 2099
        ClockSettings.Year = Mid(ClockSettings.Year, 3, 2)
        ' Only the third and fourth characters of a four-digit year are kept, clamped to 14 to 99:
        ' "2024" gives "24".
        If (CInt(ClockSettings.Year) > 99) Then ClockSettings.Year = "99"
        If (CInt(ClockSettings.Year) < 14) Then ClockSettings.Year = "14"

        ' ######################### CAMPO MESE ##################################################################
        If (CInt(ClockSettings.Month) > 12) Then ClockSettings.Month = "12"
        If (CInt(ClockSettings.Month) < 1) Then ClockSettings.Month = "01"

        ' ######################### CAMPO GIORNO ################################################################
        If (CInt(ClockSettings.Day) > 31) Then ClockSettings.Day = "31"
        If (CInt(ClockSettings.Day) < 1) Then ClockSettings.Day = "01"
        'Check anno bisestile
        ParamInt = 29
        ' February is limited to 29 days, or 28 when the two-digit year is not divisible by 4;
        ' April, June, September and November are limited to 30. 31 February 2023 becomes day
        ' "28".
        If (CType(ClockSettings.Year, Integer) Mod 4 <> 0) Then ParamInt = 28
        If (CInt(ClockSettings.Day) > ParamInt) Then
            If CType(ClockSettings.Month, Integer) = 2 Then ClockSettings.Day = CType(ParamInt, String).Trim
        End If

        ParamInt = 30
        If CInt(ClockSettings.Day) > ParamInt Then
            ParamMonth = CType(ClockSettings.Month, Integer)
            If ParamMonth = 4 Or ParamMonth = 6 Or ParamMonth = 9 Or ParamMonth = 11 Then ClockSettings.Day = CType(ParamInt, String).Trim
        End If
        Param = Param + " " + ClockSettings.Day
        Param = Param + " " + ClockSettings.Month
        Param = Param + " " + ClockSettings.Year

        Return Param
    End Function
#End Region

End Module
