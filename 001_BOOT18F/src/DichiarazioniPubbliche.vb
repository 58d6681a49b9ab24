Module DichiarazioniPubbliche
    Public Const PackVersion As String = "01"

    ''' <summary>
    ''' Being a constant, changing it takes a rebuild rather than a setting at run time.
    ''' </summary>
    Public Const F_Debug As Boolean = False
    '
    ' ===============================================================================================================
    '
    '   DICHIARAZIONI PUBBLICHE
    '
    ' ===============================================================================================================
    '
    Structure Elementi_XML
        Dim NomeNodo_XML As String
        ''' <summary>
        ''' This array is Nothing in every new Elementi_XML value until it is sized.
        ''' </summary>
        Dim a() As Nome_Valore
        ''' <summary>The same array as a, under the name the XML functions give it.</summary>
        Property Nome_Val As Nome_Valore()
            Get
                Return a
            End Get
            Set(value As Nome_Valore())
                a = value
            End Set
        End Property
        Dim RetCount_XML As Integer
        Dim Valore As String
    End Structure
    ''' <summary>
    ''' Unlike the memory arrays below, these have no bound and stay Nothing until ReDim, so a loop
    ''' over them needs a Nothing check first.
    ''' </summary>
    Public Vettori_BOOT() As Elementi_XML
    Public Vettori_I2CEE() As Elementi_XML

    ' ====================================================================
    ' VARIABILI PUBBLICHE PER LA GESTIONE DELLA COMUNICAZIONE SERIALE
    '
    Public _serialPort As System.IO.Ports.SerialPort

    Public CommPort As String
    Public Bitrate As String
    Public ReadTimeOut As String

    Public F_Richiesta_Connessione As Boolean
    Public F_Device_Connesso As Boolean

    Public RetStat As Short

    Public F_ImmagineConn_1 As Boolean
    '
    ' ===============================================================================================================
    '
    '   VARIABILI PUBBLICHE PER LA GESTIONE INTEGRALE DEL PROGETTO
    ' ----------------------------------------------------------------------
    '   NOME DEL FILE XML in INPUT
    '
    Public NomeFileXML As String
    '
    '   CONTENUTO DELLA FLASH MEMORY
    '
    Public BOOTVersion_Major As String
    Public BOOTVersion_Minor As String
    Public BootAdrRangeLow As String
    Public BootAdrRangeHigh As String
    '
    '   IDENTIFICAZIONE DEL DEVICE SECONDO I DATI LETTI NELLA SUA MEMORIA
    '
    Structure DEVICEDATA
        Dim CpuName As String
        Dim PinCount As String
        Dim WriteBlock As String
        Dim ReadBlock As String
        Dim EraseBlock As String
        Dim MaxPacketSize As String
        Dim PMRangeLow As String
        Dim PMRangeHigh As String
        Dim DMRangeLow As String
        Dim DMRangeHigh As String
        Dim UMRangeLow As String
        Dim UMRangeHigh As String
        Dim CFRangeLow As String
        Dim CFRangeHigh As String
    End Structure
    ''' <summary>
    ''' DEVICEDATA is a structure, so copying CPU_Spec into a local gives an independent copy, and
    ''' changes to the copy never reach this field.
    ''' </summary>
    Public CPU_Spec As DEVICEDATA
    '
    Structure BootVersion
        Dim BootVersion_Major As String
        Dim BootVersion_Minor As String
    End Structure
    '
    ' =======================================================================
    '
    '   CODICI DI START E STOP
    '
    Structure CHKANDEXITCODES
        Dim testcode As String
        Dim exitcode As String
    End Structure
    Public CheckAndExit As CHKANDEXITCODES
    '
    ' =======================================================================
    '   Comandi Bootloader
    '
    Public Const Cmd_RD_VER As Integer = &H0
    Public Const Cmd_RD_MEM As Integer = &H1
    Public Const Cmd_WR_MEM As Integer = &H2
    Public Const Cmd_ER_MEM As Integer = &H3
    Public Const Cmd_RD_EE As Integer = &H4
    Public Const Cmd_WR_EE As Integer = &H5
    Public Const Cmd_RD_I2C As Integer = &H8
    Public Const Cmd_WR_I2C_B As Integer = &H9
    Public Const Cmd_WR_I2C_P As Integer = &HA
    '
    ' =========================================================================
    '       MASSIMA DIMENSIONE DELLE MEMORIE
    '
    Public Const K_MaxLenCPUFileMemory As Integer = &HFFFFFF
    ''' <summary>
    ''' &amp;H7FFFF is 524,287, the largest 19-bit value.
    ''' </summary>
    Public Const K_MaxLenI2CEEFileMemory As Integer = &H7FFFF
    '
    ' =========================================================================
    '       PRESENZA DELLA DATA MEMORY
    '
    Public F_Presenza_DataMemory As Boolean
    '
    ' =========================================================================
    '       PRESENZA DELLA USER MEMORY
    '
    Public F_Presenza_UserMemory As Boolean
    '
    ' =========================================================================
    '       AVVENUTA VERIFICA DEL CONTENUTO DELLA MEMORIA CPU
    '
    Public F_CPU_Verified As Boolean
    '
    ' =========================================================================
    '       AVVENUTA LETTURA DELLA MEMORIA I2C E2PROM
    '       N.B.:   E' un file XML, derivato dalla CPU_FileMemory
    '
    Public F_Presenza_I2CEE_File As Boolean
    '
    ' =========================================================================
    '       AVVENUTA LETTURA DELLA MEMORIA I2C EE2PROM ON-BOARD
    '       N.B.:   E' il contenuto effettivo dell'I2CEE del DEVICE
    '
    Public F_Presenza_I2CEE_Device As Boolean
    '
    ' =========================================================================
    '       STATO DI ERRORE DELLA CONNESSIONE I2CEE
    '
    Public F_I2CEE_Error As Boolean
    '
    ' =========================================================================
    '       AVVENUTA VERIFICA DEL CONTENUTO DELLA MEMORIA I2C del DEVICE
    '       e del FILE (XML)
    '
    Public F_I2CEE_Verified As Boolean
    '
    ' =========================================================================
    '       MEMORIA I2CEE DEVICE e I2CEE FILE DI EGUALE LUNGHEZZA
    '
    Public F_I2CEEDev_CPUDev_Match As Boolean

    Public I2CEE_WriteBlock As String

    ' =======================================================================
    ' STATO DI VALIDITà DELLA PARTE DI CODICE VISUALE PER LA SELEZIONE
    ' DEL CAMPO APPLICATIVO
    '
    Public F_App_Device_Valida As Boolean
    '
    '   Variabili Pubbliche per la gestione del Backup dell'APP
    '
    Public F_Abort_Request As Boolean
    Public F_BackupInCorso As Boolean
    Public F_BackupEseguito As Boolean

    ''' <summary>
    ''' A Byte holds 0 to 255; with default integer checks, incrementing past 255 throws
    ''' OverflowException.
    ''' </summary>
    Public Tentativi_Lost_Conn As Byte

    ' =============================================================
    '
    '   GRUPPO VARIABILI PER LA GESTIONE DEL PROCESSO DI IDENTIFICAZIONE
    '   DEL DEVICE MANUFACTURER, MODEL, VERSION, SERIAL NUMBER
    '
    ' =============================================================
    '
    Public NativeProductID, DeviceModel, DeviceVersion, DeviceRevision, DeviceDay, DeviceMonth, DeviceYear, I2CEEVersion, I2CEERevision As String

    Structure DEVICEAPPLICATION
        Dim TrueDeviceCPUCode As String
        Dim AppDeviceCPUCode As String
        Dim DeviceBootMajor As String
        Dim DeviceBootMinor As String
        Dim NativeProductID As String
        Dim CurrentProductID As String
        Dim DeviceSerialNumber As String
        Dim DeviceManufID As String
        Dim DeviceModel As String
        Dim AppModel As String
        Dim DeviceVersion As String
        Dim AppVersion As String
        Dim DeviceRevision As String
        Dim AppRevision As String
        Dim DeviceDay As String
        Dim DeviceMonth As String
        Dim DeviceYear As String
        Dim I2CEEProdID As String
        Dim I2CEESize As String
        Dim I2CEEVersion As String
        Dim I2CEERevision As String
    End Structure
    ''' <summary>
    ''' Same value semantics as CPU_Spec: assign back to this field after editing a copy.
    ''' </summary>
    Public DeviceApplicationData As DEVICEAPPLICATION

    '
    ' ===============================================================================================================
    '
    '    Strutture dati per la gestione dei vettori dati
    '       RELATIVI ALLA CPU e ALLA MEMORIA I2C EE2PROM (Se esistente e separata)
    '
    Structure Nome_Valore
        Dim Nome As String
        Dim Valore As String
    End Structure
    Structure IndirizzoHEX_DatoHEX
        Dim IndirizzoHEX As String
        Dim DatoHEX As String
    End Structure

    ''' <summary>
    ''' One XmlDocument instance is shared by every user of this module, so whatever last filled it
    ''' is what the others see.
    ''' </summary>
    Public XmlFileDoc As New System.Xml.XmlDocument
    ''' <summary>
    ''' The extension includes the leading dot, so it is appended to a name without adding one.
    ''' </summary>
    Public EstensioneFileXML As String = ".xml"

    ''' <summary>
    ''' Declared with bound 0, each array starts with one element at index 0 rather than Nothing, so
    ''' UBound returns 0 before any data is loaded.
    ''' </summary>
    Public CPU_FileMemory(0) As IndirizzoHEX_DatoHEX     ' File Memory
    Public CPU_DeviceMemory(0) As IndirizzoHEX_DatoHEX     ' DEVICE Memory
    Public I2CEE_FileMemory(0) As IndirizzoHEX_DatoHEX     ' File Memory
    Public I2CEE_DeviceMemory(0) As IndirizzoHEX_DatoHEX     ' DEVICE Memory
    '
    ' ===============================================================================================================
    '
    '   Nome del file della memoria EE2PROM
    '
    Public NomeFileXMLOut As String
    '
    ' ===============================================================================================================
    '
    Public UpdateMode As Byte

    ''' <summary>
    ''' These Integer constants are assigned to the Byte UpdateMode; values 0 to 4 fit, but a new
    ''' mode must stay within 0 to 255.
    ''' </summary>
    Public Const UpdateMode_Full As Integer = 0
    Public Const UpdateMode_LasciaDM As Integer = 1
    Public Const UpdateMode_LasciaDM_LasciaI2C As Integer = 2
    Public Const UpdateMode_SoloI2C As Integer = 3
    Public Const UpdateMode_LasciaI2C As Integer = 4

    ''' <summary>
    ''' If used as a Windows Forms Timer Interval, which counts milliseconds, 250 gives four ticks a
    ''' second, 500 gives two, and 50 gives twenty.
    ''' </summary>
    Public Const K_IntervalloTimerPrincipale As Integer = 250
    Public Const K_IntervalloTimerImmagini As Integer = 500
    Public Const K_IntervalloTimerOffLedRx As Integer = 50
End Module
