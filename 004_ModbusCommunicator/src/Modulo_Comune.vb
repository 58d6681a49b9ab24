Imports System.Xml

''' <summary>
''' What the Modbus tools share: the command and reply records of Exec_Modbus, the register tables
''' of a device model and their reader, and the Communicator's globals.
''' </summary>
Public Module Modulo_Comune

    ''' <summary>One register of a reply: its number and its 16-bit value.</summary>
    Public Structure Registro_Valore
        Public Registro As Integer
        Public Valore As Integer
    End Structure

    ''' <summary>One Modbus request (six bytes without CRC) and the port it goes out on.</summary>
    Public Structure Comando_Modbus
        Public Nodo As Byte
        Public Funzione As Byte
        Public IndirizzoH As Byte
        Public IndirizzoL As Byte
        Public DataH As Byte
        Public DataL As Byte
        Public PortSettings As Impostazioni_Porta

        Public Structure Impostazioni_Porta
            Public CommPort As String
            Public Bitrate As String
            Public InterframeDelay As String
            Public TimeOut As String
        End Structure
    End Structure

    ''' <summary>The outcome of one request: TipoErrore on failure, the registers read on success.</summary>
    Public Structure BufferMDB_Rx
        Public Nodo As Byte
        Public Funzione As Byte
        Public F_RispOK As Boolean
        Public TipoErrore As String
        Public BufferMDBRx() As Registro_Valore
    End Structure

    ''' <summary>
    ''' One register of a table, as its definition file gives it. ValDecRegistro and DisplayValReg
    ''' hold the last value read, raw and as shown.
    ''' </summary>
    Public Structure RegistroMDB
        Public Nodo As String
        Public Indirizzo As String
        Public NumeroBit As String
        Public AllineamentoBytes As String
        Public TipoNumero As String
        Public Decimali As String
        Public Descrizione As String
        Public UnitaMisura As String
        Public Permesso As String
        Public IDRegistro As String
        Public ValDecRegistro As String
        Public DisplayValReg As String
    End Structure

    ''' <summary>One register table: its window title, PROG/NOPROG/NOREAD, preferred port and registers.</summary>
    Public Structure TabellaMDB
        Public Titolo As String
        Public ProgNoprogNoread As String
        Public PrefPortName As String
        Public PrefPortSpeed As String
        Public PrefDelay As String
        Public Registri() As RegistroMDB
    End Structure

    Public TabellaRegistri() As TabellaMDB
    Public NumTabelleReg As Integer
    Public ValidFolder As String = ""

    ''' <summary>The product, model and version the device model's folder expects of the device.</summary>
    Public PRODOTTO As String = ""
    Public MODELLO As String = ""
    Public VERSIONE As String = ""
    Public F_PROD_OK As Boolean
    Public F_MOD_OK As Boolean
    Public F_VER_OK As Boolean
    Public F_ABILITA_WR As Boolean

    ''' <summary>The status-bar LED colours of the Communicator's windows.</summary>
    Public LedColor_TX_Off As Color = Color.Olive
    Public LedColor_TX_On As Color = Color.Yellow
    Public LedColor_RX_Off As Color = Color.DarkGreen
    Public LedColor_RX_On As Color = Color.GreenYellow
    Public LedColor_ERR_Off As Color = Color.DarkRed
    Public LedColor_ERR_On As Color = Color.Red

    ''' <summary>
    ''' Reads the register tables of a device model: every .xml file of the folder, in name order,
    ''' is one table,
    '''   &lt;Tabella Titolo="..." ProgNoprogNoread="PROG" PrefPortName="COM1" PrefPortSpeed="115200"
    '''           PrefDelay="50" PRODOTTO="11250" MODELLO="1" VERSIONE="1"&gt;
    '''     &lt;Registro Nodo="1" Indirizzo="512" NumeroBit="" AllineamentoBytes="BB" TipoNumero="DEC"
    '''               Decimali="N" Descrizione="..." UnitaMisura="" Permesso="RO" IDRegistro="PRODOTTO"/&gt;
    '''   &lt;/Tabella&gt;
    ''' A missing attribute is empty (the numeric port ones 0). False when the folder holds no table
    ''' or a file cannot be read; the tables read before are then left as they were.
    ''' </summary>
    Public Function Prepara_Registri(ByVal Cartella As String) As Boolean
        Try
            Dim files = IO.Directory.GetFiles(Cartella, "*.xml")
            If files.Length = 0 Then Return False
            Array.Sort(files, StringComparer.OrdinalIgnoreCase)
            Dim tabelle(files.Length - 1) As TabellaMDB
            Dim atteso() As String = {"", "", ""}
            For t = 0 To files.Length - 1
                Dim doc As New XmlDocument
                doc.Load(files(t))
                Dim radice = doc.DocumentElement
                Dim campo = Function(e As XmlElement, nome As String, vuoto As String) If(e.HasAttribute(nome), e.GetAttribute(nome).Trim, vuoto)
                tabelle(t).Titolo = campo(radice, "Titolo", IO.Path.GetFileNameWithoutExtension(files(t)))
                tabelle(t).ProgNoprogNoread = campo(radice, "ProgNoprogNoread", "").ToUpper
                tabelle(t).PrefPortName = campo(radice, "PrefPortName", "")
                tabelle(t).PrefPortSpeed = campo(radice, "PrefPortSpeed", "0")
                tabelle(t).PrefDelay = campo(radice, "PrefDelay", "0")
                atteso = {campo(radice, "PRODOTTO", atteso(0)), campo(radice, "MODELLO", atteso(1)), campo(radice, "VERSIONE", atteso(2))}
                Dim righe = radice.GetElementsByTagName("Registro")
                If righe.Count = 0 Then Return False
                ReDim tabelle(t).Registri(righe.Count - 1)
                For r = 0 To righe.Count - 1
                    Dim e = CType(righe(r), XmlElement)
                    With tabelle(t).Registri(r)
                        .Nodo = campo(e, "Nodo", "1")
                        .Indirizzo = campo(e, "Indirizzo", "")
                        .NumeroBit = campo(e, "NumeroBit", "")
                        .AllineamentoBytes = campo(e, "AllineamentoBytes", "BB")
                        .TipoNumero = campo(e, "TipoNumero", "DEC").ToUpper
                        .Decimali = campo(e, "Decimali", "N").ToUpper
                        .Descrizione = campo(e, "Descrizione", "")
                        .UnitaMisura = campo(e, "UnitaMisura", "")
                        .Permesso = campo(e, "Permesso", "").ToUpper
                        .IDRegistro = campo(e, "IDRegistro", "")
                        .ValDecRegistro = ""
                        .DisplayValReg = ""
                    End With
                    If Not IsNumeric(tabelle(t).Registri(r).Indirizzo) OrElse Not IsNumeric(tabelle(t).Registri(r).Nodo) Then Return False
                Next
            Next
            TabellaRegistri = tabelle
            NumTabelleReg = tabelle.Length
            PRODOTTO = atteso(0)
            MODELLO = atteso(1)
            VERSIONE = atteso(2)
            Return True
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is XmlException OrElse TypeOf ex Is UnauthorizedAccessException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The value in binary, at least MinBytesLenght bytes wide; a negative value in two's complement
    ''' over that width. Example: (5, 1) gives "00000101", (-1, 1) gives "11111111".
    ''' </summary>
    Public Function DecToBinString(SignedValue As Long, MinBytesLenght As Byte) As String
        If SignedValue < 0 Then SignedValue += CLng(2 ^ (MinBytesLenght * 8))
        Return Convert.ToString(SignedValue, 2).PadLeft(MinBytesLenght * 8, "0"c)
    End Function

End Module
