' Reads, validates, writes and queries Intel HEX files for a memory image held as an array of
' IndirizzoHEX_DatoHEX entries, one byte each: a 6-digit hex address string and a 2-digit hex data
' string, with "--" marking an unused entry. ValidateHEXFile checks record syntax and checksums.
' ImportP18HEXFile fills the array from index 0 and sets the F_Presenza flags. ExportP18HEXFile
' turns the array back into records. ReadDECValue_Filememory assembles a number from consecutive
' entries, and Dec2Hex formats the hex fields written by these routines.
Imports System.Text

Module Funzioni_HEX

    '----------------------ImportP18HEXFile------------------------------------------
    'Funzione che legge il file hex e lo carica in memoria.
    '--------------------------------------------------------------------------------
    Public Function ImportP18HEXFile(ByVal Percorso As String, ByVal NomeFileHEX As String, ByRef FileMemory() As IndirizzoHEX_DatoHEX) As Short
        ' Entries are written in file order from index 0, one per data byte, and the array is
        ' never resized, so FileMemory must already be large enough. The type-04 value persists,
        ' applying to every later data record until the next type-04 record.
        Dim Address As UInt32
        Dim Pointer As UInt32
        Dim FindAddr As String
        Dim ASCIIEncoder As ASCIIEncoding
        Dim DataString As String
        Dim RetValue As Short
        Dim tmp_Vector() As Single
        Dim NewLine_Rec_Type As Byte
        Dim HiAddress16 As Integer
        Dim i As Integer
        Dim Extended_Segment_Addrss As Integer

        Address = 0
        Pointer = 0
        FindAddr = ""
        RetValue = -1
        ASCIIEncoder = New ASCIIEncoding

        'Apertura del canale di input
        Dim FileHEX As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(Percorso & "\" & NomeFileHEX)
        Try

            While Not FileHEX.EndOfStream

                DataString = FileHEX.ReadLine()

                If Mid(DataString, 1, 1) = ":" Then

                    ' Field layout of a record: count at characters 2-3, 16-bit address at 4-7,
                    ' record type at 8-9, data from 10.
                    Dim DataSegmentCount As Byte = CByte(CUInt("&H" & Mid(DataString, 2, 2)))           'Inizio linea HEX
                    ' Prefixing "1" keeps Val from reading four hex digits as a negative 16-bit
                    ' value, and the mask removes it: "8000" gives &H18000 And &HFFFF = 32768, not
                    ' -32768.
                    HiAddress16 = Val("&H1" & Mid(DataString, 4, 4)) And &HFFFF
                    NewLine_Rec_Type = CUInt("&H" & Mid(DataString, 8, 2))
                    Dim DataSegment As String = Mid(DataString, 10, DataSegmentCount * 2)

                    ReDim tmp_Vector(DataSegmentCount - 1)

                    Select Case NewLine_Rec_Type

                        Case 0

                            For i = 0 To DataSegmentCount - 1 Step 1
                                ' Full address is the type-04 value times 65536 plus the record
                                ' offset plus the byte index, e.g. &H0030, &H0008, i = 2 gives
                                ' &H30000A, stored as "30000A".
                                Pointer = CUInt((Extended_Segment_Addrss * 65536) + HiAddress16 + i)
                                FindAddr = Dec2Hex(Pointer, 6)
                                FileMemory(Address).IndirizzoHEX = FindAddr
                                FindAddr = Dec2Hex(CUInt("&H" & Mid(DataSegment, (i * 2) + 1, 2)), 2)
                                FileMemory(Address).DatoHEX = FindAddr
                                Address += 1
                            Next i

                        Case 1
                            ' Type 01 ends the import; lines after the end-of-file record are
                            ' ignored, as are lines not starting with ":".
                            Exit While

                        Case 4
                            Extended_Segment_Addrss = Val("&H1" & Mid(DataString, 10, 4)) And &HFFFF

                    End Select

                    ' Checked after every record, so the flags depend on whichever type-04 value
                    ' was last read: 32 is &H20 (addresses &H20xxxx), 240 is &HF0 (&HF0xxxx).
                    Select Case Extended_Segment_Addrss
                        Case 32
                            F_Presenza_UserMemory = True
                        Case 240
                            F_Presenza_DataMemory = True
                    End Select


                End If

            End While
        Finally
            ' The reader is closed even when a malformed field makes a conversion throw; the
            ' exception still propagates, so 1 is returned only after a complete read.
            FileHEX.Close()
        End Try

        RetValue = 1
        Return RetValue
    End Function


    '----------------------ExportP18HEXFile(------------------------------------------------
    'Funzione che scrive la memoria nel file hex.
    '---------------------------------------------------------------------------------------
    Public Function ExportP18HEXFile(ByVal Percorso As String, ByVal NomeFileHEX As String, ByRef FileMemory() As IndirizzoHEX_DatoHEX) As Short
        ' Runs of contiguous used entries become type-00 records of up to 16 bytes that never
        ' cross a 16-byte-aligned address; a type-04 record precedes a run whenever address bits
        ' 16-23 differ from the previous run's. Runs join only where array order matches address
        ' order.
        Dim Checksum As UInt32
        Dim BUS As UInt32
        Dim i As Integer
        Dim RetVal As Short
        Dim File As System.IO.StreamWriter
        Dim Address As UInt32
        Dim HEXOutString As String
        Dim DecVal As String
        Dim ByteCounter As Byte
        Dim Lowser_Addr As UInt32
        Dim ASCIIEncoder As ASCIIEncoding
        Dim PercorsoComp As String

        '------------------------------------------------------------------------------
        'Percorso e nome file completo
        '------------------------------------------------------------------------------
        PercorsoComp = Percorso & "\" & NomeFileHEX

        RetVal = -1
        Address = 0

        'Apertura del canale di output
        ASCIIEncoder = New ASCIIEncoding
        ' Passing False overwrites any existing file.
        File = My.Computer.FileSystem.OpenTextFileWriter(PercorsoComp, False, ASCIIEncoder)
        My.Application.DoEvents()

        '------Costante che definisce il limite della memoria programma del 18F------
        Const Last_18F_Address As UInt32 = &H7FFFFF
        '----------------------------------------------------------------------------

        BUS = Last_18F_Address
        ' Lowser_Addr starts at &H7FFFFF, so the first run gets a type-04 record unless its own
        ' upper byte is &H7F.
        Lowser_Addr = BUS

        'Inizio conversione
        Dim EndV As Integer = FileMemory.Count

        While Address < EndV
            ' Unused entries leave BUS at its previous value and are stepped over by the second
            ' Select.
            Select Case FileMemory(Address).IndirizzoHEX
                Case "--"
                Case Else
                    BUS = CUInt("&H" & FileMemory(Address).IndirizzoHEX)
            End Select

            Select Case FileMemory(Address).IndirizzoHEX

                Case "--"
                    Address += 1

                Case Else
                    If (BUS And &HFF0000) <> (Lowser_Addr And &HFF0000) Then
                        ' E.g. BUS = &H300000 gives ":0200000400" & "30"; its six bytes sum to
                        ' &H36, and 256 - &H36 gives checksum CA, so ":020000040030CA".
                        HEXOutString = ":0200000400" & Dec2Hex(((BUS And &HFF0000) \ 65536), 2)
                        Checksum = 0
                        For i = 0 To 5 Step 1
                            Checksum += CUInt("&H" & (Mid(HEXOutString, ((i * 2) + 2), 2)))
                        Next i
                        HEXOutString = (HEXOutString & Dec2Hex(((256 - (Checksum And 255)) And 255), 2))
                        File.WriteLine(HEXOutString)
                    End If

                    Lowser_Addr = BUS
                    ByteCounter = 0
                    HEXOutString = ""

                    ' The bound keeps a record inside its 16-byte block: BUS = &H000008 allows
                    ' positions 0 to 7, at most 8 bytes.
                    For Posizione As Long = 0 To (15 - (BUS And 15)) Step 1
                        'Controllo di fine memoria
                        If Address < EndV Then

                            DecVal = FileMemory(Address).DatoHEX
                            HEXOutString = (HEXOutString & DecVal)
                            ByteCounter = (ByteCounter + 1)

                            Address = (Address + 1)

                            'Controllo di fine dei dati
                            If Address >= EndV Then
                                Exit For
                            End If

                            'Controlo di contiguita'
                            If FileMemory(Address).IndirizzoHEX = "--" Then
                                Exit For
                            End If

                            'Controllo di scrittura nella stessa locazione
                            If ((CUInt("&H" & FileMemory(Address).IndirizzoHEX) And &HFF0000) <> (Lowser_Addr And &HFF0000)) Then
                                Exit For
                            End If

                            'Controllo contiguo
                            If CUInt("&H" & FileMemory(Address).IndirizzoHEX) <> (Lowser_Addr + Posizione + 1) Then
                                Exit For
                            End If

                            BUS += 1

                        Else
                            Exit For
                        End If

                    Next Posizione

                    'Controllo su scrittura della linea - ByteCounter = 0 indica mai scritto nella linea
                    If ByteCounter > 0 Then
                        ' Record layout is count, low 16 address bits, type "00", data; e.g. two
                        ' bytes 12 and 34 at &H000010 give ":02001000" & "1234".
                        HEXOutString = (":" & Dec2Hex(ByteCounter, 2) & Dec2Hex(Lowser_Addr And 65535, 4) & "00" & HEXOutString)
                        Checksum = 0
                        ' Sums ByteCounter + 4 bytes (count, two address bytes, type, data),
                        ' skipping the leading ":"; the checksum is the two's complement of the
                        ' low byte.
                        For i = 0 To (ByteCounter + 3) Step 1
                            Checksum += CUInt("&H" & (Mid(HEXOutString, ((i * 2) + 2), 2)))
                        Next i
                        HEXOutString = (HEXOutString & Dec2Hex(((256 - (Checksum And 255)) And 255), 2))
                        File.WriteLine(HEXOutString)
                    End If
            End Select

        End While

        'CREAZIONE RECORD 00000001FF (FINE DEL FILE)
        File.WriteLine(":00000001FF")
        'Chiusura dello stream di output
        File.Close()
        RetVal = 1

        Return RetVal

    End Function

    '-------------------------------------------------------------------------------
    'Function ReadDECValue_Filememory(Address, Lenght, Inverso) 
    'Legge al valore decimale a partire dal indirizzo
    '-------------------------------------------------------------------------------
    Public Function ReadDECValue_Filememory(ByVal FileMemory() As IndirizzoHEX_DatoHEX, ByVal Indirizzo_iniziale As String, ByVal Lunghezza As String, ByVal Inverso As Boolean) As Long
        ' Finds the first used entry whose address string equals Indirizzo_iniziale and combines
        ' Lunghezza entries from that index on; e.g. "34","12" with length 2 give 4660 when
        ' Inverso is True and 13332 when False. Returns -1 if no entry matches.
        Dim Address As UInt32
        Dim ValueDEC As Long
        Dim RetValue As Long
        Dim i As Integer

        ValueDEC = -1
        Address = Convert.ToUInt32(Indirizzo_iniziale, 16)
        RetValue = -1

        For i = 0 To (FileMemory.Count - 1) Step 1
            If Not FileMemory(i).DatoHEX = "--" Then
                ' Plain string comparison: the address must be given as six uppercase digits, as
                ' Dec2Hex produces.
                If FileMemory(i).IndirizzoHEX = Indirizzo_iniziale Then
                    ' Following entries are taken by array position, not checked against their
                    ' addresses; a length of "0" runs no pass and still returns -1.
                    For Posizione As Double = 0 To (CDbl(Val(Lunghezza)) - 1) Step 1
                        Address = (Address + Posizione) And &HFFFFFF
                        If ValueDEC < 0 Then ValueDEC = 0
                        If Inverso Then
                            'LITTLE ENDIAN
                            ValueDEC = CLng(ValueDEC + Convert.ToByte(FileMemory(i + Posizione).DatoHEX, 16) * (256 ^ (Posizione)))
                        Else
                            'BIG ENDIAN
                            ValueDEC = CLng(ValueDEC + Convert.ToByte(FileMemory(i + Posizione).DatoHEX, 16) * (256 ^ (CDbl(Lunghezza) - Posizione - 1)))
                        End If
                    Next Posizione
                    RetValue = ValueDEC
                    Exit For
                End If
            End If
        Next i
        Return RetValue
    End Function

    '-------------------------------------------------------------------------------
    'Function VALIDATEHEXFILE
    '-------------------------------------------------------------------------------
    Public Function ValidateHEXFile(ByVal Percorso As String, ByVal NomeFile As String) As Short
        ' Returns 1 when an end-of-file record is reached with valid checksums, -1 for an empty
        ' file, -2 for an unparsable field, -3 for a bad checksum, -4 for a line starting with any
        ' other character, -5 if the file ends before an end record.
        Dim file As System.IO.StreamReader
        Dim DataString As String
        Dim i As Integer
        Dim NewLine_Rec_Type As Short
        Dim NewLine_Char As Short
        Dim NewLine_Adress As Integer
        Dim NewLine_Data_Count As Short
        Dim Checksum As Short
        Dim RetVal As Short


        file = My.Computer.FileSystem.OpenTextFileReader(Percorso & "\" & NomeFile)

        If file.EndOfStream = True Then
            RetVal = -1
            file.Close()
        Else
            While file.EndOfStream = False
                DataString = file.ReadLine()

                NewLine_Rec_Type = 0
                ' An empty line is treated as a space and accepted.
                If Mid(DataString, 1, 1) = "" Then
                    NewLine_Char = 32
                Else
                    NewLine_Char = Asc(Mid(DataString, 1, 1))
                End If

                Select Case NewLine_Char
                    Case 58 'carattere ":"

                        Try
                            NewLine_Rec_Type = CShort(CUInt("&H" & Mid(DataString, 8, 2)))        'Prelevo il tipo di linea (DataLine, FineInfile, ecc..)
                            NewLine_Data_Count = CShort(CUInt("&H" & Mid(DataString, 2, 2)))      'Prelevo il numero di bytes nella linea
                            NewLine_Adress = Val("&H1" & Mid(DataString, 4, 4)) And &HFFFF
                            Checksum = 0
                            ' Sums count + 5 bytes including the checksum byte, so a valid record
                            ' totals 0 modulo 256; e.g. ":00000001FF" sums to &H100.
                            For i = 0 To (NewLine_Data_Count + 4)
                                Checksum += CUInt("&H" & Mid(DataString, (2 * i) + 2, CInt(2)))
                            Next i
                        Catch ex As Exception
                            RetVal = -2
                            GoTo Chiusura
                        End Try

                        If (Checksum And 255) <> 0 Then
                            RetVal = -3
                            GoTo Chiusura
                        End If

                    ' Blank lines pass; NewLine_Rec_Type was reset to 0, so only a ":" record can
                    ' end the loop.
                    Case 32, 9                  'carattere SPAZIO o TAB
                    Case 13, 10                 'Carriage Return or Line feed
                    Case Else
                        RetVal = -4
                        GoTo Chiusura
                End Select

                If NewLine_Rec_Type = 1 Then
                    Exit While
                End If

                ' Reached only after a record other than type 01, so the file ended without an end
                ' record.
                If file.EndOfStream Then
                    RetVal = -5
                    GoTo Chiusura
                End If
            End While

            If Not RetVal = -2 Then
                RetVal = 1
            End If

Chiusura:
            file.Close()
        End If

        Return RetVal
    End Function


    ''' <summary>
    ''' Left-pads the hex form with zeros to MyWidth, or keeps its rightmost MyWidth digits: (255,
    ''' 4) gives "00FF", (&amp;H12345, 4) gives "2345".
    ''' </summary>
    Function Dec2Hex(ByVal MyInteger, ByVal MyWidth) As String
        Dim Width As Long
        Dim Vint As Long
        Dim HexStr As String

        Width = CLng(MyWidth)
        Vint = CLng(MyInteger)
        HexStr = Hex(Vint)
        If (Len(HexStr) > Width) Then
            Return (Mid(HexStr, (Len(HexStr) - Width + 1), Width))
        Else
            Do While (Not (Len(HexStr) = Width))
                HexStr = ("0" + HexStr)
            Loop
        End If
        Return (HexStr)

    End Function

End Module
