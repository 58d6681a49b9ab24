Module Funzioni_Device

    ''' <summary>
    ''' One display buffer per memory area. An area left Nothing means the import found no bytes for
    ''' it, which Conversione_InputStringa relies on.
    ''' </summary>
    Public Structure MEMORYSEGMENTS
        Dim ProgramMemory As StringBuilder6
        Dim DataMemory As StringBuilder6
        Dim UserMemory As StringBuilder6
        Dim ConfigMemory As StringBuilder6
    End Structure

    Public CPU_Spec As DEVICEDATA
    ''' <summary>
    ''' Range fields hold hex digits with no prefix, since they are parsed by prepending "&amp;H".
    ''' </summary>
    Public Structure DEVICEDATA
        Dim CpuName As String
        Dim PinCount As String
        Dim WriteBlock As String
        Dim ReadBlock As String
        Dim EraseBlock As String
        Dim MaxPacketSize As String
        Dim PMRangeLow As String ':String(6)
        Dim PMRangeHigh As String ':String(6)

        Dim DMRangeLow As String ':String(6)
        Dim DMRangeHigh As String ':String(6)

        Dim UMRangeLow As String ':String(6)
        Dim UMRangeHigh As String ':String(6)

        Dim CFRangeLow As String ':String(6)
        Dim CFRangeHigh As String ':String(6)

    End Structure

    Public DevBuff_InputFile As String
    Public F_SalvaFile As Boolean = False


    ''' <summary>
    ''' Strips the 6-digit addresses from an absolute buffer and repacks every two-character cell,
    ''' "--" included, into address-less lines of 16; CompactFlag drops the "--" cells before the
    ''' first byte and after the last. Empty input returns "".
    ''' </summary>
    Public Function RelativeMem(AbsFileStringa As String, CompactFlag As Boolean) As String

        RelativeMem = ""


        Dim RelBuffStringa As New StringBuilder6
        Dim BytesCounter As UInt32

        If AbsFileStringa <> "" Then
            Cursor.Current = Cursors.WaitCursor

            'Rimuove da ogni riga del buffer in input l'indirizzo di memoria...
            Dim StartAddrArray() As String = Split(AbsFileStringa, vbLf)
            RelBuffStringa = ""
            For A As Integer = 0 To StartAddrArray.Count - 1
                If Len(StartAddrArray(A)) > 6 Then
                    ' Characters from 8 on follow the address and its separating space. Lines of 6
                    ' characters or fewer carry no cells and are dropped.
                    RelBuffStringa &= Mid(StartAddrArray(A), 8) & " "
                End If
            Next

            StartAddrArray = Nothing
            'Poi in RelBuffStringa rimangono solo gli opcode...
            Dim OpCodeArray() As String = Split(RelBuffStringa, " ")
            RelBuffStringa = ""
            Dim Counter1, Counter2, Counter3, Counter4 As UInt32
            Counter2 = 0
            Counter3 = OpCodeArray.Count - 1
            'Comprime il file rimuovendo tutti i byte a FFh all'inizio e alla fine del file.
            If CompactFlag = True Then
                Do Until Len(OpCodeArray(Counter2)) = 2 And OpCodeArray(Counter2) <> "--"
                    Counter2 += 1
                Loop
                Do Until Len(OpCodeArray(Counter3)) = 2 And OpCodeArray(Counter3) <> "--"
                    Counter3 -= 1
                Loop
            End If

            Counter1 = Counter2
            Counter4 = Counter3

            For A As UInt32 = Counter1 To Counter4
                If Len(OpCodeArray(A)) = 2 Then
                    RelBuffStringa &= OpCodeArray(A)
                    BytesCounter += 1
                    ' 20 cells give one line of 16 and one of 4.
                    If BytesCounter Mod 16 = 0 Then RelBuffStringa &= vbLf Else RelBuffStringa &= " "
                End If
            Next

            Dim RetStringa As String = RelBuffStringa
            ' Removes the separator after the last cell.
            If Mid(RetStringa, RetStringa.Length, 1) = " " Or Mid(RetStringa, RetStringa.Length, 1) = vbLf Then RetStringa = Mid(RetStringa, 1, RetStringa.Length - 1)
            RelativeMem = RetStringa
        End If

        Cursor.Current = Cursors.Default


    End Function

    'In funzione del flag ABS_Mem o REL_Mem
    'questa funzione rappresenta le due modalita di visualizzazione sempre con pagine di 256 bytes
    'nel caso ABS_Mem la pagina è allineata ad un indirizzo multiplo di 16 in base 10 e ci sara generalmente padding di FFh ( o Z)
    'ABSOLUTE ADDRESS SPACE MEM= 10h bytes x n di righe + seguenti indirizzi multipli di 10h in base 16 ex: 000110h, 000120h,...

    'nel caso REL_Mem la pagina parte da indirizzo 000000h e ci sara generalmente un padding di FFh o Z al primo byte dell'ultima linea.
    'RELATIVE ADDRESS SPACE Mem= 10h bytes x 16 + le linea viene sempre completata!

    'la differenza tra le 2 modalita sta nel indirizzo iniziale con cui accediamo all' immagine
    'immaginando di aver gia ottenuto buffer di input dal file Hex_INHX32 o ICO_FILE caricato sul programmer selezioni la voce di Menu SHOW_Absolute address space, 
    'quindi il news memory passa dal buffer con le p1ime 6 cifre di indirizzo tipo INHX32 ad un buffer di opcode puri (2 cifre per byte)
    'poi ti fai il tuo menu--> totalsize, BlankCheck, Read, Verify, Program..., Other options: Show Relative_memory , Save ABS_Mem to file.......
    Public Function AbsoluteMem(RelFileStringa As String, IndirizzoHexStart As String, IndirizzoHexEnd As String, MaxIndirizzoHexEnd As String) As String
        AbsoluteMem = ""

        Dim StartAddrUInt32, RelStartAddrUInt32, AbsStartAddrUInt32, NumOpCodes, AbsPadding, AbsEndAddrUInt32, MaxAbsEndAddrUInt32, CounterBytes As UInt32
        Dim RelBuffStringa As New StringBuilder6

        If RelFileStringa <> "" Then
            Cursor.Current = Cursors.WaitCursor

            AbsStartAddrUInt32 = CUInt("&H" & IndirizzoHexStart)
            AbsEndAddrUInt32 = CUInt("&H" & IndirizzoHexEnd)
            MaxAbsEndAddrUInt32 = CUInt("&H" & MaxIndirizzoHexEnd)

            CounterBytes = AbsStartAddrUInt32

            'Rimuove da ogni riga del buffer in input l'indirizzo di memoria...
            Dim StartAddrArray() As String = Split(RelFileStringa, vbLf)
            RelBuffStringa = ""
            For A As Integer = 0 To StartAddrArray.Count - 1
                If Len(StartAddrArray(A)) > 1 Then
                    RelBuffStringa &= StartAddrArray(A)
                    If A <> StartAddrArray.Count - 1 Then RelBuffStringa &= " "
                End If
            Next

            'Poi in RelBuffStringa rimangono solo gli opcode...

            Dim OpCodeArray() As String = Split(RelBuffStringa, " ")
            RelBuffStringa = ""
            'Prima riga leading FF: se l'indirizzo iniziale non è un multiplo di 16 in base 10, ha senso costruire anche 
            'una riga parziale con padding a --
            NumOpCodes = CounterBytes Mod 16
            Dim Counter2 As Int64

            ' Start 123h opens "000120 -- -- --", so the first byte lands in cell 3.
            If NumOpCodes <> 0 Then
                RelBuffStringa = Dec2Hex(CounterBytes - NumOpCodes, 6)
                For Counter2 = 1 To NumOpCodes
                    RelBuffStringa &= " --"
                Next
            End If

            'Costruisce in base all'indirizzo relativo iniziale l'indirizzo assoluto finale per il caricamento del disponibile in Read e Show
            'che deve essere multiplo di 16 in base 10
            AbsPadding = AbsEndAddrUInt32 + 1
            ' AbsPadding is the exclusive end, and later tests override earlier ones. It defaults
            ' to End+1, becomes Start plus the cell count when Start exceeds End, and becomes
            ' Max+1 whenever the data or End would pass Max.
            If AbsStartAddrUInt32 > AbsEndAddrUInt32 Then AbsPadding = AbsStartAddrUInt32 + OpCodeArray.Count
            If AbsStartAddrUInt32 + OpCodeArray.Count > MaxAbsEndAddrUInt32 Then AbsPadding = MaxAbsEndAddrUInt32 + 1
            If AbsEndAddrUInt32 > MaxAbsEndAddrUInt32 Then AbsPadding = MaxAbsEndAddrUInt32 + 1


            'Costruisce la popolazione della memoria allineando le righe intermedie a 16 bytes e completandole con - - nel caso in cui manchino bytes...
            Dim RiempiX As UInt32 = 0
            Do While CounterBytes < AbsPadding
                If CounterBytes Mod 16 = 0 Then RelBuffStringa &= Dec2Hex(CounterBytes, 6)
                ' Addresses past the supplied cells, up to AbsPadding, show "--".
                If RiempiX < OpCodeArray.Count Then
                    RelBuffStringa &= " " & OpCodeArray(RiempiX)
                Else
                    RelBuffStringa &= " --"
                End If
                CounterBytes += 1
                RiempiX += 1
                ' A line feed is added only when another address follows, so the text never ends
                ' with vbLf.
                If CounterBytes Mod 16 = 0 And CounterBytes < AbsPadding Then RelBuffStringa &= vbLf
            Loop

            'Ricarica l'ultima riga con padding - - nel caso in cui non vi siano bytes da visualizzare.

            Dim AbsBytesPadding As UInt32 = (AbsPadding - 1) + (15 - ((AbsPadding - 1) Mod 16))
            Do While CounterBytes <= AbsBytesPadding
                RelBuffStringa &= " --"
                CounterBytes += 1
            Loop

            AbsoluteMem = RelBuffStringa
        End If

        Cursor.Current = Cursors.Default

    End Function

    'In funzione delle modalita Rel o Abs Mem serve a determinare il primo indirizzo che segue una pagina di 256 bytes allineata a 16 in base 10
    'ha senso solo per la modalita Abs_Mem ovviamente perchè in modalita Rel_Mem parte da 0
    Public Function LowRange(AbsFileStringa As String) As String
        LowRange = ""

        Dim Indirizzo, HexValue As UInt32
        Dim HexValueStringa As String

        ' 54 characters is one full line: 6 address digits plus 16 × " XX".
        If AbsFileStringa = "" Or Len(AbsFileStringa) < 54 Then Exit Function

        Dim StartAddrArray() As String = Split(AbsFileStringa, vbLf)
        For A As Integer = 0 To StartAddrArray.Count - 1
            If Len(StartAddrArray(A)) > 6 Then
                Indirizzo = CUInt("&H" & Mid(StartAddrArray(A), 1, 6))
                HexValueStringa = Mid(StartAddrArray(A), 8)
                Dim HexValueArray() As String = Split(HexValueStringa, " ")
                For Counter1 As Integer = 0 To HexValueArray.Count - 1
                    If HexValueArray(Counter1) <> "--" Then
                        LowRange = Dec2Hex(Indirizzo, 6)
                        Exit Function
                    End If
                    Indirizzo += 1
                Next

            End If
        Next

    End Function

    'In funzione delle modalita Rel o Abs Mem serve a determinare il primo indirizzo che corrisponde alla prima locazione libera di una pagina di 256 bytes.
    'Il padding di -- inserito all'inizio nella riga con indirizzo iniziale non allineato a 16 in base 10, non viene considerato "visualizzabile".
    'puo essere differente se invocata la funzione con buffer RelMem o Abs_Mem: nella modalita Abs_mem ha senso, verra restituito praticamente il limite superiore visualizzabile
    'nella modalita RelMem invece ha scarsa rilevanza in quanto non c'e un esatto indirizzo di memoria assegnato ai bytes e cosi come strutturati in pagine di 256 bytes, limitati dalla parte iniziale 
    'da padding di - - per allineare la riga con indirizzo iniziale non multiplo di 16 in base 10
    Public Function HighRange(AbsFileStringa As String) As String
        HighRange = ""

        Dim Indirizzo, HexValue As UInt32
        Dim HexValueStringa As String

        If AbsFileStringa = "" Or Len(AbsFileStringa) < 54 Then Exit Function

        Dim StartAddrArray() As String = Split(AbsFileStringa, vbLf)

        For A As Integer = StartAddrArray.Count - 1 To 0 Step -1
            If Len(StartAddrArray(A)) > 6 Then
                ' Scanning starts at the line address + 15, so a line must hold exactly 16 cells
                ' for the address to match its cell.
                Indirizzo = CUInt("&H" & Mid(StartAddrArray(A), 1, 6)) + 15
                HexValueStringa = Mid(StartAddrArray(A), 8)
                Dim HexValueArray() As String = Split(HexValueStringa, " ")
                For Counter1 As Integer = HexValueArray.Count - 1 To 0 Step -1
                    If HexValueArray(Counter1) = "--" Then
                    ElseIf Len(HexValueArray(Counter1)) = 2 Then
                        HighRange = Dec2Hex(Indirizzo, 6)
                        Exit Function
                    End If
                    If Counter1 > 0 Then Indirizzo -= 1
                Next

            End If
        Next

    End Function


    'Funzione che segmenta IN BUFFER STRINGA ABS_FILE -----> SEG_ABS_FILE
    'in ogni sessione Addr_Start compreso Addr_End
    Public Function SegmentABSFile(AbsFileStringa As String, IndirizzoHexStart As String, IndirizzoHexEnd As String) As String

        SegmentABSFile = ""

        Dim Addr_Start As UInt32
        Dim Addr_End As UInt32

        Dim Indice_ABS, Indice_REL As UInt32
        Dim Flag_Start, Flag_End As Boolean
        Dim StartOpCodeArrayPosition, EndOpCodeArrayPosition As UInt32

        Dim OpCodesBuffer As StringBuilder6

        Dim Indirizzo_Iniziale_Trovato_byte0 As UInt32 'Prende l'indirizzo (offset 0 di una riga) piu vicino al byte iniziale della sessione (compresa)
        Dim ABSADDR_Riga As UInt32
        Dim Start_ABS_Addr_Trovato As String
        Dim Start_ABS_Addr As UInt32 'Prende l'indirizzo iniziale in valore 24 punti hex(UInt32) del primo byte della sessione (compreso nell'indirizzo!)

        'Verifica validita parametri informazioni input
        If AbsFileStringa = "" Or Len(AbsFileStringa) < 54 Then Exit Function


        OpCodesBuffer = New StringBuilder6
        Start_ABS_Addr = CUInt("&H" & IndirizzoHexStart)
        Addr_End = CUInt("&H" & IndirizzoHexEnd)
        Indirizzo_Iniziale_Trovato_byte0 = (Int(Start_ABS_Addr / 16)) * 16
        StartOpCodeArrayPosition = 0
        EndOpCodeArrayPosition = 0
        Flag_Start = False
        Flag_End = False

        Dim AbsFileStringArray() As String = Split(AbsFileStringa, vbLf)

        For Indice_ABS = 0 To AbsFileStringArray.Count - 1

            Start_ABS_Addr_Trovato = CUInt("&H" & Mid(AbsFileStringArray(Indice_ABS), 1, 6))
            ' Lines are matched on the start and end addresses rounded down to 16. The search
            ' stops at the end line, so the start line must not come after it.
            If Start_ABS_Addr_Trovato = (Int(Start_ABS_Addr / 16)) * 16 Then
                StartOpCodeArrayPosition = Indice_ABS
                Flag_Start = True
            End If
            If Start_ABS_Addr_Trovato = (Int(Addr_End / 16)) * 16 Then
                EndOpCodeArrayPosition = Indice_ABS
                Flag_End = True
                Exit For
            End If

        Next

        If Flag_Start = False Or Flag_End = False Then Exit Function

        'Corpo della routine..............

        OpCodesBuffer = ""

        Dim SingleOpCodeArrayLine() As String
        Dim BytesCounter As UInt32

        'Lavora sulle linee selezionate
        For Riga As UInt32 = StartOpCodeArrayPosition To EndOpCodeArrayPosition

            ' Each selected line must hold its address plus 16 cells.
            SingleOpCodeArrayLine = Split(AbsFileStringArray(Riga), " ")
            ABSADDR_Riga = CUInt("&H" & Mid(AbsFileStringArray(Riga), 1, 6))

            If Riga = StartOpCodeArrayPosition Or Riga = EndOpCodeArrayPosition Then
                For Counter1 As Integer = 1 To 16 'Apre il ciclo OpCodes x 16
                    If (ABSADDR_Riga < Start_ABS_Addr) Or (ABSADDR_Riga > Addr_End) Then SingleOpCodeArrayLine(Counter1) = "--"
                    ABSADDR_Riga += 1
                Next
            End If

            OpCodesBuffer &= SingleOpCodeArrayLine(0)

            For Counter1 As Integer = 1 To 16
                OpCodesBuffer &= " " & SingleOpCodeArrayLine(Counter1)
            Next
            ' Every output line ends with vbLf, the last one included.
            OpCodesBuffer &= vbLf

        Next

        SegmentABSFile = OpCodesBuffer

    End Function


    'Esegue la conversione  da 8 bit intero a 2 hex Digit (1 byte) oppure da 24 bit intero (uint32) a 6 hex digit (3 bytes) ad uso ABS_MEM
    'la posizione finale del numero (decodificato dalle funzioni basate sulla funzione "&H" ad es.) e' a destra, le ultime MyWidth cifre fino a len
    Function Dec2Hex(MyInteger, MyWidth) As String

        Dim IntegerVal, HowMuchWidth, StringDimension As Long
        Dim Stringa As String

        HowMuchWidth = CLng(MyWidth)

        IntegerVal = CLng(MyInteger)
        Stringa = Hex(IntegerVal)


        ' Dec2Hex(1234567h, 6) gives "234567" and Dec2Hex(10, 2) gives "0A". A negative value
        ' yields the low digits of its two's complement, so -1 with width 2 gives "FF".
        If Len(Stringa) > HowMuchWidth Then Return Mid(Stringa, Len(Stringa) - HowMuchWidth + 1, HowMuchWidth)

        Do Until Len(Stringa) = HowMuchWidth
            Stringa = "0" & Stringa
        Loop

        Return Stringa

    End Function


    'Routine di controllo immissione valore Hex o Decimal da sfruttare per qualsiasi textbox
    'DA SFRUTTARE NELL' EVENTO KEYPRESS di TEXTBOX1
    Public Function ImmissioneTesto_Hex(Carattere As Char) As Char

        ' If 0-->9 or A-> F or a-->f then return Char else 0
        Dim TempInt16 As Int16
        ' Returns the upper-cased character if it is 0–9 or A–F, otherwise Chr(0). Backspace (8)
        ' and Ctrl+X (24) pass unchanged, but Enter (13) is rejected here, unlike the other
        ' filters. StrToDecStr reads Chr(0) as "not hex".
        TempInt16 = Asc(UCase(Carattere))
        If TempInt16 <> 8 And TempInt16 <> 24 Then
            If Not (TempInt16 >= 48 And TempInt16 <= 57 Or TempInt16 >= 65 And TempInt16 <= 70) Then TempInt16 = 0
        End If
        Return Chr(TempInt16)

    End Function
    Public Function ImmissioneTesto_DecUnsigned(Carattere As Char) As Char

        ' If 0-->9  then return Char else 0
        Dim TempInt16 As Int16
        TempInt16 = Asc(UCase(Carattere))
        If TempInt16 <> 8 And TempInt16 <> 24 And TempInt16 <> 13 Then
            If Not (TempInt16 >= 48 And TempInt16 <= 57) Then TempInt16 = 0
        End If
        Return Chr(TempInt16)

    End Function

    Public Function ImmissioneTesto_DecSigned(Carattere As Char) As Char

        ' If 0-->9 else 0
        Dim TempInt16 As Int16
        TempInt16 = Asc(UCase(Carattere))
        ' The minus sign (45) is also let through; its position is not checked here.
        If TempInt16 <> 8 And TempInt16 <> 24 And TempInt16 <> 13 And TempInt16 <> 45 Then
            If Not (TempInt16 >= 48 And TempInt16 <= 57) Then TempInt16 = 0
        End If
        Return Chr(TempInt16)

    End Function

    Public Function ImmissioneTesto_Bin(Carattere As Char) As Char

        ' If 0-->1 else 0
        Dim TempInt16 As Int16
        TempInt16 = Asc(UCase(Carattere))
        If TempInt16 <> 8 And TempInt16 <> 24 And TempInt16 <> 13 Then
            If Not (TempInt16 = 48 Or TempInt16 = 49) Then TempInt16 = 0
        End If
        Return Chr(TempInt16)

    End Function

    'Funzione che decide, in funzione della selezione da menu ( IHEX32 o IOC file) se importare il file stringa nel linguaggio IHEX32
    Public Function Conversione_InputStringa(InputStringa As String, Device As String) As MEMORYSEGMENTS


        Dim OutPutBuffer As MEMORYSEGMENTS
        Dim ReturnBuffer As MEMORYSEGMENTS

        OutPutBuffer = INHX32_Import(InputStringa)
        ' Intel HEX is tried first, and its result is kept if any area was filled. Otherwise the
        ' ICO result is used if it produced program memory. When both fail, every area is Nothing.
        If OutPutBuffer.ProgramMemory IsNot Nothing Or OutPutBuffer.DataMemory IsNot Nothing Or OutPutBuffer.UserMemory IsNot Nothing Or OutPutBuffer.ConfigMemory IsNot Nothing Then
            ReturnBuffer = OutPutBuffer
        Else

            OutPutBuffer = ICO_Import(InputStringa)

            If OutPutBuffer.ProgramMemory IsNot Nothing Then ReturnBuffer = OutPutBuffer

        End If


        Return ReturnBuffer

    End Function

    'Funzione per importare un file ICO e ricostruirlo nelle 4 memorie del device INHX32 compliant
    Public Function ICO_Import(InputStringaICO As String) As MEMORYSEGMENTS

        Dim FileBuff_Array() As String
        Dim ExtractN_OpCodes As UInt32

        Dim Form_ExtractN_OpCodes As String
        Dim PmBytesBuffer() As String
        Dim NumberOfBytesPM As UInt32

        Dim Counter1 As Integer
        Dim BinResCounter As Integer
        Dim InizioPrimariga As UInt32
        Dim FinePrimariga As UInt32

        Dim ExtractOpcodesArray() As Byte
        Dim OutPutBuffer As New MEMORYSEGMENTS

        ' Without one of the ICO markers nothing is parsed and every area stays Nothing.
        If Not Validate_ICOString(InputStringaICO) Then Exit Function

        FileBuff_Array = Split(InputStringaICO, vbNewLine)


        ExtractN_OpCodes = 0
        ' The byte total of all DB lines must fit these 131072 slots.
        ReDim PmBytesBuffer(0 To 131071) 'ATTENZIONE MAGGIORATO!!!!!
        NumberOfBytesPM = 0
        Cursor.Current = Cursors.WaitCursor

        While ExtractN_OpCodes < FileBuff_Array.Count

            Application.DoEvents()
            Form_ExtractN_OpCodes = FileBuff_Array(ExtractN_OpCodes)
            ExtractOpcodesArray = Nothing
            ExtractOpcodesArray = ExtractBytes(FileBuff_Array(ExtractN_OpCodes))

            If Not ExtractOpcodesArray Is Nothing Then

                ' above ExtractOpcodesArray in decimal format for 2 digit format
                For BinResCounter = 0 To ExtractOpcodesArray.Count - 1
                    PmBytesBuffer(NumberOfBytesPM) = Dec2Hex(ExtractOpcodesArray(BinResCounter), 2)
                    NumberOfBytesPM += 1
                Next

            End If
            ExtractN_OpCodes += 1
        End While

        'Controlla se e e' stato letto solo il nome CpuName o ci sono opCodes nella CodeMemory tale da riempire una riga coperta in 
        'byte e memoria minimo almeno con 16 locazioni di memoria

        If NumberOfBytesPM > 0 Then
            'Costruisce il contentuo della prima immagine della memoria di programma...

            OutPutBuffer.ProgramMemory = ""

            ' Pads the slot count to whole 16-byte lines. With 20 bytes, slots 0–31 are kept and
            ' slots 20–31 show as "--".
            ReDim Preserve PmBytesBuffer(0 To (NumberOfBytesPM - 1) + (15 - ((NumberOfBytesPM - 1) Mod 16)))

            For Counter1 = 0 To PmBytesBuffer.Count - 1

                If Counter1 Mod 16 = 0 Then OutPutBuffer.ProgramMemory &= Dec2Hex(Counter1, 6)
                If PmBytesBuffer(Counter1) = Nothing Then
                    OutPutBuffer.ProgramMemory &= " --"
                Else
                    OutPutBuffer.ProgramMemory &= " " & PmBytesBuffer(Counter1)
                End If

                ' Line feeds go between lines only, never after the last.
                If (Counter1 + 1) Mod 16 = 0 And (Counter1 + 1) < PmBytesBuffer.Count Then OutPutBuffer.ProgramMemory &= vbLf

            Next

        End If

        Cursor.Current = Cursors.Default

        Return OutPutBuffer

    End Function

    Public Function Validate_ICOString(InputStringa As String) As Boolean

        Validate_ICOString = False
        ' The marker search ignores case and matches anywhere in the text, comments included.
        If UCase(InputStringa).Contains("ABS_ICO") Or UCase(InputStringa).Contains("REL_ICO") Or UCase(InputStringa).Contains("ICOFONTSET") Then Validate_ICOString = True

    End Function


    'funzione personalizzata che ritorna l'array di opcodes
    'Quantificati in db = 3 digit decimali integer
    Function ExtractBytes(Riga As String) As Array 'UInt8()

        ExtractBytes = Nothing

        If String.IsNullOrEmpty(Riga) Then Exit Function

        If Not UCase(Mid(Riga.Trim, 1, 2)) = "DB" Then Exit Function

        Dim Stringa As String = Mid(Riga, InStr(UCase(Riga), "DB") + 2).Trim
        If Stringa.Contains(";") Then Stringa = Mid(Stringa, 1, InStr(Stringa, ";") - 1).Trim

        Dim ReturnBuffer As Byte()
        ReturnBuffer = ConvertValue(Stringa)

        ExtractBytes = ReturnBuffer

    End Function

    ''' <summary>
    ''' Converts a comma-separated DB operand list to bytes. Item forms are: B plus separator plus 8
    ''' binary digits, "." plus decimal, a double-quoted string (one byte per character), 0x plus
    ''' hex, or bare hex.
    ''' </summary>
    Private Function ConvertValue(Valore As String) As Array ' UInt8()
        ConvertValue = Nothing
        Dim ReturnArray(0) As Byte  ' UInt8
        Dim valueArray() As String
        Dim StringaValueTemp() As Byte
        Dim Valore_Integer As Integer
        Dim ValueDimTemp As UInt32

        If Not Valore.Contains(",") Then
            ReDim valueArray(0)
            valueArray(0) = Valore.Trim
        Else
            valueArray = Split(Valore.Trim, ",")
        End If

        For Numerobyte As Integer = 0 To valueArray.Count - 1 'length de es:DB 1,2,b1000000,'&',$20,a,"chello"


            ReDim StringaValueTemp(0)
            'procedura insercion control format, binary, hex decimal unsigned integer,char string, etc
            'solo supporto para conversion 1 byte a la vez haziendo llamado recursivo de misma funcion por numero de byte representado
            valueArray(Numerobyte) = valueArray(Numerobyte).Trim

            ' A B followed by a hex digit, such as B5, is a bare hex item, not binary.
            If valueArray(Numerobyte) Like "[Bb][!0-9A-Fa-f]*" Then 'BINARY NOTATION

                valueArray(Numerobyte) = Mid(valueArray(Numerobyte), 2, 9)
                ' Bits come from characters 3–10 of the item, most significant first, so one
                ' character must stand between B and the eight digits. B'10000001 gives 81h. Any
                ' character other than 1 counts as 0.
                For Bits As Integer = 0 To 7
                    If Mid(valueArray(Numerobyte), 9 - Bits, 1) = "1" Then StringaValueTemp(0) += (2 ^ Bits)
                Next

            ElseIf Mid(valueArray(Numerobyte).Trim, 1, 1) = "." Then  'DECIMAL NOTATION
                valueArray(Numerobyte) = Mid(valueArray(Numerobyte).Trim, 2)
                ' The decimal value must be 0–255 to fit the Byte.
                StringaValueTemp(0) = CInt(valueArray(Numerobyte).Trim)

            ElseIf Mid(valueArray(Numerobyte), 1, 1) = """" Then

                ' Drops the opening and closing characters. Each remaining character becomes its
                ' character code, so "AB" gives 41h 42h.
                valueArray(Numerobyte) = Mid(valueArray(Numerobyte).Trim, 2)
                valueArray(Numerobyte) = Mid(valueArray(Numerobyte), 1, valueArray(Numerobyte).Length - 1)
                ReDim StringaValueTemp(0 To valueArray(Numerobyte).Length - 1)
                For Contatore As Integer = 0 To valueArray(Numerobyte).Length - 1
                    StringaValueTemp(Contatore) = Asc(Mid(valueArray(Numerobyte), Contatore + 1, 1))
                Next

            ElseIf UCase(Mid(valueArray(Numerobyte), 1, 2)) = "0X" Then 'HEXA NOTATION
                valueArray(Numerobyte) = Mid(valueArray(Numerobyte), 3).Trim
                StringaValueTemp(0) = CInt("&H" & valueArray(Numerobyte))
            Else

                ' Items without a prefix are hex: 20 gives 20h (32).
                StringaValueTemp(0) = CInt("&H" & valueArray(Numerobyte).Trim)

            End If

            ' ReturnArray always carries one spare slot at the end. Each value is written from
            ' that slot and the array is grown so a new spare follows. For items 1, 2 the length
            ' goes 1 → 2 → 3, then the spare is cut, leaving 2 bytes.
            Valore_Integer = ReturnArray.Length - 1
            ReDim Preserve ReturnArray(Valore_Integer + StringaValueTemp.Length)

            For ContatoreByte As Integer = 0 To StringaValueTemp.Length - 1
                ReturnArray(Valore_Integer + ContatoreByte) = StringaValueTemp(ContatoreByte)
            Next

        Next

        ' Removes the spare slot.
        ReDim Preserve ReturnArray(ReturnArray.Length - 2)
        ConvertValue = ReturnArray

    End Function


    Public Function INHX32_Import(InputStringaINHX32 As String) As MEMORYSEGMENTS

        Dim StringLine, ASHEXHX32 As String
        Dim XVal32, XVal32C As UInt32 'Base address of relocatable record
        Dim X_ProgramAddr, X_DataAddr, X_UserAddr, X_CpuFuses As UInt32
        Dim MaxAddr_PM, MaxAddr_DM, MaxAddr_UM, MaxAddr_CF As UInt32
        Dim LineArray() As String
        Dim Conta_Linea As UInt32
        Dim Outbuff_param As New MEMORYSEGMENTS
        Dim ControlMemCounter_PM, ControlMemCounter_DM, YCounter1, YCounter2, ControlMemCounter_UM, ControlMemCounter_CF, YCounter3, YCounter4 As UInt32

        Dim ArrayHigh, ARRIGHT As Byte
        Dim ArrayLow, ArrayHex As Integer

        ' On failed validation all four areas stay Nothing, which Conversione_InputStringa reads
        ' as "not an Intel HEX file".
        If Not Validate_INHX32String(InputStringaINHX32) Then Exit Function

        LineArray = Split(InputStringaINHX32, vbNewLine)

        Conta_Linea = 0
        XVal32 = 0
        X_ProgramAddr = 0
        X_DataAddr = 0
        X_UserAddr = 0
        X_CpuFuses = 0
        MaxAddr_PM = 0
        MaxAddr_DM = 0
        MaxAddr_UM = 0
        MaxAddr_CF = 0
        StringLine = ""

        ' These default sizes apply when CPU_Spec has no range: 131072 program bytes, 256 data
        ' bytes, 8 user bytes and 8 config bytes.
        Dim PMBytesBuffer(0 To 131071) As Object
        Dim DMBytesBuffer(0 To 255) As Object
        Dim UMBytesBuffer(0 To 7) As Object
        Dim CFBytesBuffer(0 To 7) As Object

        'Costruisce le 3memorie con buffer aplicando padding di FFh allineando a 16
        If Not CPU_Spec.DMRangeHigh Is Nothing And Not CPU_Spec.DMRangeLow Is Nothing Then

            ' DMBytesBuffer gets one slot per address of the device's data range (High − Low + 1
            ' slots). Record offsets index it directly.
            ReDim DMBytesBuffer(0 To CUInt("&H" & CPU_Spec.DMRangeHigh) - CUInt("&H" & CPU_Spec.DMRangeLow))

        End If

        If Not CPU_Spec.UMRangeHigh Is Nothing And Not CPU_Spec.UMRangeLow Is Nothing Then
            ' The user and config buffers get one slot beyond the range. Both are grown again
            ' below to reach the end of the last 16-byte line.
            ReDim UMBytesBuffer(0 To CUInt("&H" & CPU_Spec.UMRangeHigh) - CUInt("&H" & CPU_Spec.UMRangeLow) + 1)
        End If

        If Not CPU_Spec.CFRangeHigh Is Nothing And Not CPU_Spec.CFRangeLow Is Nothing Then
            ReDim CFBytesBuffer(0 To CUInt("&H" & CPU_Spec.CFRangeHigh) - CUInt("&H" & CPU_Spec.CFRangeLow) + 1)
        End If

        ControlMemCounter_PM = 0
        ControlMemCounter_DM = 0
        ControlMemCounter_UM = 0
        ControlMemCounter_CF = 0

        Cursor.Current = Cursors.WaitCursor

        While Conta_Linea < LineArray.Length

            ' DoEvents keeps the window repainting during long files, so UI events can run before
            ' the import returns.
            Application.DoEvents()

            StringLine = LineArray(Conta_Linea)


            ArrayHigh = 0 'MAX VALUE per riga hex record FFh

            If Mid(StringLine, 1, 1) = ":" Then

                ArrayHigh = CUInt("&H" & Mid(StringLine, 2, 2))
                ' The leading 1 makes this a five-digit hex literal, so an offset of 8000h or more
                ' is never read as a negative 16-bit number. The mask then removes the 1. Example:
                ' "FFF0" gives 1FFF0h, masked to FFF0h (65520).
                ArrayLow = (Val("&H1" & Mid(StringLine, 4, 4))) And &HFFFF 'Max Value 16 bit index address for INHX32
                ARRIGHT = CUInt("&H" & Mid(StringLine, 8, 2))
                ASHEXHX32 = Mid(StringLine, 10, ArrayHigh * 2)

                Select Case ARRIGHT
                    Case 0
                        For Y As Integer = 0 To ArrayHigh - 1

                            XVal32 = ArrayLow + Y
                            ' ArrayHex holds the upper address word from the last type-4 record
                            ' and selects the memory area. Upper 0 or 1 goes to program memory at
                            ' upper*65536+offset: upper 1 with offset 2345h gives 12345h, which is
                            ' why PMBytesBuffer has 131072 (2 × 65536) slots. Upper 20h, 30h and
                            ' F0h send bytes to user, config and data memory, indexed by the
                            ' 16-bit offset alone. Any other upper value drops the data bytes.
                            Select Case ArrayHex
                                Case 0, 1
                                    XVal32C = (ArrayHex * 65536) + XVal32

                                    ' Each area starts at the lowest byte stored in it, whatever
                                    ' the order of its records.
                                    If ControlMemCounter_PM = 0 Or XVal32C < X_ProgramAddr Then X_ProgramAddr = XVal32C
                                    PMBytesBuffer(XVal32C) = Mid(ASHEXHX32, Y * 2 + 1, 2)
                                    If MaxAddr_PM < XVal32C Then MaxAddr_PM = XVal32C
                                    ControlMemCounter_PM += 1

                                Case 32 'UM
                                    If ControlMemCounter_UM = 0 Or XVal32 < X_UserAddr Then X_UserAddr = XVal32
                                    UMBytesBuffer(XVal32) = Mid(ASHEXHX32, Y * 2 + 1, 2)
                                    If MaxAddr_UM < XVal32 Then MaxAddr_UM = XVal32
                                    ControlMemCounter_UM += 1

                                Case 48             'CFG
                                    If ControlMemCounter_CF = 0 Or XVal32 < X_CpuFuses Then X_CpuFuses = XVal32
                                    CFBytesBuffer(XVal32) = Mid(ASHEXHX32, Y * 2 + 1, 2)
                                    If MaxAddr_CF < XVal32 Then MaxAddr_CF = XVal32
                                    ControlMemCounter_CF += 1

                                Case 240            'DM
                                    If ControlMemCounter_DM = 0 Or XVal32 < X_DataAddr Then X_DataAddr = XVal32
                                    DMBytesBuffer(XVal32) = Mid(ASHEXHX32, Y * 2 + 1, 2)
                                    If MaxAddr_DM < XVal32 Then MaxAddr_DM = XVal32
                                    ControlMemCounter_DM += 1

                            End Select

                        Next

                    ' The end-of-file record stops parsing, so later lines are ignored. Record
                    ' types other than 0, 1 and 4 are skipped.
                    Case 1
                        Exit While

                    Case 4
                        ' The type-4 data is read into a Byte, so the upper address word must lie
                        ' in 0000h–00FFh.
                        ARRIGHT = CUInt("&H" & Mid(StringLine, 10, 4))
                        ArrayHex = ARRIGHT

                End Select

            End If

            Conta_Linea += 1 'vai a prendere la riga successiva

        End While

        If ControlMemCounter_PM > 0 Then

            Outbuff_param.ProgramMemory = ""

            YCounter1 = X_ProgramAddr Mod 16

            ' When the first stored address is not a multiple of 16, the line opens at the aligned
            ' address and is filled with "--" up to it, so every line has 16 cells. X_ProgramAddr
            ' = 123h starts "000120 -- -- --".
            If YCounter1 <> 0 Then
                Outbuff_param.ProgramMemory = Dec2Hex(X_ProgramAddr - YCounter1, 6)
                For YCounter2 = 1 To YCounter1
                    Outbuff_param.ProgramMemory &= " --"
                Next
            End If

            ' Rounds the last address up to the end of its 16-byte line: MaxAddr_PM = 123h gives
            ' 12Fh.
            YCounter3 = MaxAddr_PM + (15 - (MaxAddr_PM Mod 16))
            For YCounter4 = X_ProgramAddr To YCounter3

                If YCounter4 Mod 16 = 0 Then Outbuff_param.ProgramMemory &= Dec2Hex(YCounter4, 6)
                ' Slots that no record wrote are Nothing and show as "--".
                If PMBytesBuffer(YCounter4) = Nothing Then

                    Outbuff_param.ProgramMemory &= " --"

                Else

                    Outbuff_param.ProgramMemory &= " " & PMBytesBuffer(YCounter4)

                End If

                ' At the final cell YCounter4+1 exceeds YCounter3, so no line feed follows the
                ' last line and the text never ends with vbLf.
                If (YCounter4 + 1) Mod 16 = 0 And (YCounter4 + 1) < YCounter3 Then Outbuff_param.ProgramMemory &= vbLf
            Next

        End If

        If ControlMemCounter_DM > 0 Then

            Outbuff_param.DataMemory = ""

            YCounter1 = X_DataAddr Mod 16

            If YCounter1 <> 0 Then
                Outbuff_param.DataMemory = Dec2Hex(X_DataAddr - YCounter1, 6)
                For YCounter2 = 1 To YCounter1
                    Outbuff_param.DataMemory &= " --"
                Next
            End If

            YCounter3 = MaxAddr_DM + (15 - (MaxAddr_DM Mod 16))
            For YCounter4 = X_DataAddr To YCounter3

                If YCounter4 Mod 16 = 0 Then Outbuff_param.DataMemory &= Dec2Hex(YCounter4, 6)
                If DMBytesBuffer(YCounter4) = Nothing Then

                    Outbuff_param.DataMemory &= " --"

                Else

                    Outbuff_param.DataMemory &= " " & DMBytesBuffer(YCounter4)

                End If

                If (YCounter4 + 1) Mod 16 = 0 And (YCounter4 + 1) < YCounter3 Then Outbuff_param.DataMemory &= vbLf
            Next

        End If

        If ControlMemCounter_UM > 0 Then

            Outbuff_param.UserMemory = ""

            YCounter1 = X_UserAddr Mod 16

            If YCounter1 <> 0 Then
                Outbuff_param.UserMemory = Dec2Hex(X_UserAddr - YCounter1, 6)
                For YCounter2 = 1 To YCounter1
                    Outbuff_param.UserMemory &= " --"
                Next
            End If

            YCounter3 = MaxAddr_UM + (15 - (MaxAddr_UM Mod 16))
            ' Grown so the padding slots up to the rounded end address can be read. Preserve keeps
            ' the bytes already stored.
            ReDim Preserve UMBytesBuffer(0 To YCounter3)

            For YCounter4 = X_UserAddr To YCounter3

                If YCounter4 Mod 16 = 0 Then Outbuff_param.UserMemory &= Dec2Hex(YCounter4, 6)
                If UMBytesBuffer(YCounter4) = Nothing Then

                    Outbuff_param.UserMemory &= " --"

                Else

                    Outbuff_param.UserMemory &= " " & UMBytesBuffer(YCounter4)

                End If

                If (YCounter4 + 1) Mod 16 = 0 And (YCounter4 + 1) < YCounter3 Then Outbuff_param.UserMemory &= vbLf
            Next

        End If

        If ControlMemCounter_CF > 0 Then

            Outbuff_param.ConfigMemory = ""

            YCounter1 = X_CpuFuses Mod 16

            If YCounter1 <> 0 Then
                Outbuff_param.ConfigMemory = Dec2Hex(X_CpuFuses - YCounter1, 6)
                For YCounter2 = 1 To YCounter1
                    Outbuff_param.ConfigMemory &= " --"
                Next
            End If

            YCounter3 = MaxAddr_CF + (15 - (MaxAddr_CF Mod 16))
            ReDim Preserve CFBytesBuffer(0 To YCounter3)
            For YCounter4 = X_CpuFuses To YCounter3

                If YCounter4 Mod 16 = 0 Then Outbuff_param.ConfigMemory &= Dec2Hex(YCounter4, 6)
                If CFBytesBuffer(YCounter4) = Nothing Then

                    Outbuff_param.ConfigMemory &= " --"

                Else

                    Outbuff_param.ConfigMemory &= " " & CFBytesBuffer(YCounter4)

                End If

                If (YCounter4 + 1) Mod 16 = 0 And (YCounter4 + 1) < YCounter3 Then Outbuff_param.ConfigMemory &= vbLf
            Next

        End If

        Cursor.Current = Cursors.Default
        Return Outbuff_param

    End Function

    ''' <summary>
    ''' Turns an absolute buffer (lines of a 6-digit address plus 16 cells, "--" for empty) into
    ''' Intel HEX text with CR+LF line ends. Each run of consecutive bytes within a line becomes one
    ''' type-0 record. A type-4 record precedes every change of the upper address byte, and an end
    ''' record closes the output. Empty input returns "" with no end record.
    ''' </summary>
    Public Function INHX32_Export(InputAbsStringa As String) As String

        INHX32_Export = ""

        Dim CalcOffsetVal As UInt32
        Dim StringLineArray() As String
        Dim SELECTEDLINE, BinStringSumFunctionPtr As String
        Dim Yval As Integer
        Dim HexChksumVal As Byte
        Dim BinResCounter As UInt32
        Dim OutPutBuffer As New StringBuilder6
        Dim RiferimentoRECTYPE4 As String
        Dim N_oFValidBytes As String
        Dim BiStringSumFunction As UInt32
        Dim BinStringSumFunction As New StringBuilder6


        If String.IsNullOrEmpty(InputAbsStringa) Then Exit Function

        StringLineArray = Split(InputAbsStringa, vbLf)

        BinResCounter = 0
        Cursor.Current = Cursors.WaitCursor

        'Inizializza la clausola per forzare la generazione del record type4 al primo opcode valido della memoria di programma su cui va a lavorare sotto
        'assegnando "FF" a RiferimentoRECTYPE4.

        RiferimentoRECTYPE4 = "FF"
        OutPutBuffer = ""

        While BinResCounter < StringLineArray.Count

            Application.DoEvents()

            SELECTEDLINE = StringLineArray(BinResCounter)
            ' Cell k (0–15) sits at characters 3k+2 of this substring, after its separating space.
            ' Every non-empty line must carry all 16 cells, because a missing cell reads as "" and
            ' is counted as a byte.
            BinStringSumFunctionPtr = Mid(SELECTEDLINE, 7)
            If Not SELECTEDLINE = "" Then ' ALL We have To Do is distinguish from Abs_Address and OpCode section

                '********Calcola offset (area relativa di memoria) da 0 a FFFFh

                CalcOffsetVal = "&H" & Mid(SELECTEDLINE, 1, 6)
                ' The first two address digits are bits 16–23 of the address, written as the upper
                ' address word of the type-4 record.
                N_oFValidBytes = Mid(SELECTEDLINE, 1, 2)
                'Se devo cambiare il Type_Record=4 diverso dal precedente (prevedibile diverso) allora lo constringe a scriverlo nel file 

                If Not N_oFValidBytes = RiferimentoRECTYPE4 Then

                    ' Worked checksum: for upper byte 01h the six bytes sum to 02+00+00+04+00+01 =
                    ' 07h, so the record is ":020000040001F9".
                    BinStringSumFunction = ":0200000400" & N_oFValidBytes
                    RiferimentoRECTYPE4 = N_oFValidBytes
                    BiStringSumFunction = 0
                    ' Record byte k starts at character 2k+2, just after the ":".
                    For Yval = 0 To 5
                        BiStringSumFunction += CInt(Val("&H" & Mid(BinStringSumFunction, (Yval * 2 + 2), 2)))
                    Next

                    'AL FUNCTION PTR si accorda" con il BOOT_LOADER del BY11250 che inizia a calcolare la checksum 
                    'dalla posizione ":" del record Type4 compreso, 

                    BinStringSumFunction &= Dec2Hex((256 - (BiStringSumFunction And &HFF)) And &HFF, 2)
                    OutPutBuffer &= BinStringSumFunction & vbNewLine
                End If

                'Fissa il valore iniziale di puntamento alla sottostringa di codici operativi e reitera all'interno la conversione del record completo
                'fino a fine riga


                BinStringSumFunction = ""
                BiStringSumFunction = 0
                HexChksumVal = 0
                For Bytes As Int32 = 0 To 16 - 1

                    '************AL W_val va a prendersi una 2 coppia di CHAR **********

                    N_oFValidBytes = Mid(BinStringSumFunctionPtr, Bytes * 3 + 2, 2)
                    'Quando ho a che fare con i padding then
                    If N_oFValidBytes = "--" Then

                        If HexChksumVal > 0 Then

                            ' Only the low 16 bits of the running address go into the record. The
                            ' upper part is carried by the type-4 record.
                            BinStringSumFunction = ":" & Dec2Hex(HexChksumVal, 2) & Dec2Hex(CalcOffsetVal And &HFFFF, 4) & "00" & BinStringSumFunction

                            BiStringSumFunction = 0
                            ' Sums the count, two address bytes, type and data bytes, which is
                            ' HexChksumVal + 4 bytes. Example: ":02012000AABB" sums to 188h, keeps
                            ' 88h, and gets checksum 78h.
                            For Yval = 0 To HexChksumVal + (1 + 2)
                                BiStringSumFunction += CInt(Val("&H" & Mid(BinStringSumFunction, (Yval * 2 + 2), 2)))
                            Next

                            'AL FUNCTION PTR si accorda" con il BOOT_LOADER del BY11250 che inizia a calcolare la checksum 
                            'dalla posizione ":" del record type0 compreso, in partenza con il 1byte di count del record, 
                            'la somma appunto dei bytes in HEXADECIMALE è alla fine del ciclo routine implicata che controlla la Checksum. 

                            BinStringSumFunction &= Dec2Hex((256 - (BiStringSumFunction And &HFF)) And &HFF, 2)
                            OutPutBuffer &= BinStringSumFunction & vbNewLine

                            CalcOffsetVal += HexChksumVal + 1
                            BinStringSumFunction = ""
                            HexChksumVal = 0
                        Else

                            ' A gap cell with no pending run only advances the address.
                            CalcOffsetVal += 1

                        End If

                    Else

                        'Va ad inserire i gruppi di 3 char che rappresentano  (SpaceChar)"XX" ognuno
                        BinStringSumFunction += N_oFValidBytes
                        HexChksumVal += 1

                    End If

                Next

                'pulisce il buffer una volta che ha accumulato il pacchetto da 16 OpCodes
                If HexChksumVal > 0 Then

                    ' Flushes the run that reached the end of the line. A line of 16 bytes yields
                    ' a single record with count 10h.
                    BinStringSumFunction = ":" & Dec2Hex(HexChksumVal, 2) & Dec2Hex(CalcOffsetVal And &HFFFF, 4) & "00" & BinStringSumFunction

                    BiStringSumFunction = 0
                    For Yval = 0 To HexChksumVal + (1 + 2)

                        BiStringSumFunction += CInt(Val("&H" & Mid(BinStringSumFunction, (Yval * 2 + 2), 2)))

                    Next

                    'Prepara il record INHX32 record_typ 0
                    'FORMATO RECORD TYPE0:1 byte static alttro character ":" + 16 blocchi di 2 characters esadecimali convertiti in ASCII + 1byte checksum finishing it
                    BinStringSumFunction &= Dec2Hex((256 - (BiStringSumFunction And &HFF)) And &HFF, 2)
                    OutPutBuffer &= BinStringSumFunction & vbNewLine

                End If

            End If

            BinResCounter += 1

        End While

        'Inserisce il record end
        BinStringSumFunction = ":00000001FF" & vbNewLine
        OutPutBuffer &= BinStringSumFunction

        INHX32_Export = OutPutBuffer

        Cursor.Current = Cursors.Default

    End Function


    ''' <summary>
    ''' Accepts text whose lines are blank or Intel HEX records with correct checksums, and whose
    ''' first line is a type-4 record. The last line, if scanning reaches it, must be the end
    ''' record. Any failure jumps to INHX32_Failure, leaving the default result False.
    ''' </summary>
    Public Function Validate_INHX32String(InputStringa As String) As Boolean

        Validate_INHX32String = False

        If String.IsNullOrEmpty(InputStringa) Then Exit Function

        Dim FileBuff_Array() As String
        Dim LastRecord As Int16
        Dim SpecifiedLineCounter As UInt32
        Dim StringDelayValue As String
        Dim DCountRECLEN As Int16
        Dim Record_Type As Integer
        Dim DelayValue As Int16

        ' Splits on CR+LF. A file with bare LF line ends becomes one line, which would have to be
        ' both type 4 and type 1, so it is rejected.
        FileBuff_Array = Split(InputStringa, vbNewLine)
        Cursor.Current = Cursors.WaitCursor
        SpecifiedLineCounter = 0

        While SpecifiedLineCounter < FileBuff_Array.Count

            Application.DoEvents()
            LastRecord = 0
            StringDelayValue = Mid(FileBuff_Array(SpecifiedLineCounter), 1, 1)

            Select Case StringDelayValue

                Case ":"

                    'Test validat.
                    LastRecord = CUInt("&H" & Mid(FileBuff_Array(SpecifiedLineCounter), 8, 2))
                    DCountRECLEN = CUInt("&H" & Mid(FileBuff_Array(SpecifiedLineCounter), 2, 2))
                    Record_Type = (Val("&H1" & Mid(FileBuff_Array(SpecifiedLineCounter), 4, 4))) And &HFFFF
                    DelayValue = 0

                    ' Sums the count, two address bytes, type, data and checksum, which is count+5
                    ' bytes. A valid record totals 00h modulo 256: ":020000040001F9" gives 07h +
                    ' F9h = 100h.
                    For Xval5 As Int32 = 0 To DCountRECLEN + 4
                        DelayValue += CUInt("&H" & Mid(FileBuff_Array(SpecifiedLineCounter), 2 * Xval5 + 2, 2))
                    Next

                    If Not (DelayValue And &HFF) = 0 Then GoTo INHX32_Failure
                    ' A file must open with a type-4 record, so one starting with a data record is
                    ' refused even if well formed.
                    If SpecifiedLineCounter = 0 And LastRecord <> 4 Then GoTo INHX32_Failure

                    If SpecifiedLineCounter = FileBuff_Array.Count - 1 And LastRecord <> 1 Then GoTo INHX32_Failure

                ' Blank lines, tabs and stray CR or LF characters are skipped. Any other leading
                ' character rejects the file.
                Case "", vbTab, vbCr, vbLf

                Case Else
                    GoTo INHX32_Failure

            End Select

            ' Scanning stops at the end record, so text after it is never checked.
            If LastRecord = 1 Then Exit While
            SpecifiedLineCounter += 1

        End While

        Cursor.Current = Cursors.Default
        Return True

INHX32_Failure:
        Cursor.Current = Cursors.Default

    End Function

    'Funzione che converte un numero in formato decimal signed --> binary string di 16 bit---> executed on filevalues()
    'and reverse if INTEGERSIGNED=false
    'the function repace of (DecString$ = X.ToSTRING("0000000000000000")), X is an INTEGER 32 bits long
    Public Function DecToBinString(SignedValue As Long, MinBytesLenght As Byte) As String

        DecToBinString = ""


        Dim OutBuffer As New StringBuilder6
        ' Negative values become two's complement over MinBytesLenght bytes, so -1 with 1 byte
        ' gives "11111111". The result is padded to at least MinBytesLenght*8 bits but never cut:
        ' 300 with 1 byte gives "100101100". Zero gives all zeros.
        If SignedValue < 0 Then SignedValue += 2 ^ (MinBytesLenght * 8)

        Do Until SignedValue <= 0
            If SignedValue Mod 2 <> 0 Then OutBuffer = "1" & OutBuffer Else OutBuffer = "0" & OutBuffer
            SignedValue = Int(SignedValue / 2)
        Loop

        Do Until Len(OutBuffer) >= (MinBytesLenght * 8)
            OutBuffer = "0" & OutBuffer
        Loop

        DecToBinString = OutBuffer

    End Function

    'Esegue la conversione da String Binario a valore in Decimal String
    Public Function BinToDecString(BinValue As String, signed As Boolean) As String
        BinToDecString = ""
        Dim A_counter As Double

        ' Pads to whole bytes: "101" becomes "00000101", which is 5. An empty string returns "0".
        Do Until BinValue.Length Mod 8 = 0
            BinValue = "0" & BinValue
        Loop


        A_counter = 0

        For A As Integer = 0 To BinValue.Length - 1
            Dim Segno As Integer = BinValue.Length - A
            Dim CifraStringa As String = Mid(BinValue, BinValue.Length - A, 1)
            ' Any character other than 0 or 1 makes the result "".
            If CifraStringa <> "1" And CifraStringa <> "0" Then Exit Function
            If CifraStringa = "1" Then A_counter += 2 ^ (A)
        Next


        'parte routine parte float
        If signed Then
            ' A leading 1 subtracts 256^bytes, so "11111111" gives -1. Nine bits pad to 16 and
            ' stay positive.
            If Mid(BinValue, 1, 1) = "1" Then
                Dim SegnoSiProblem As Double = 256 ^ (BinValue.Length / 8)
                A_counter -= SegnoSiProblem
            End If

        End If

        Return CStr(A_counter).Trim

    End Function


    'Esegue la conversione in Stringa Formato Decimal signed naturale o 2's Complement di 8, 16 o 24 bit 
    Public Function StrToDecStr(Valore As String, NumBytes As Byte, Signed As Boolean) As String

        StrToDecStr = ""

        If String.IsNullOrEmpty(Valore) Then Exit Function
        'non posso basarmi sulla stringa di decimali in 2's complement perchè i bit nelle singole cifre variano da caso a caso
        Dim VariabileStringa As String = UCase(Valore.Trim)
        ' The ";" comment is dropped first. Notations are tested in this order: 0x hex, then
        ' .decimal (optionally -.), then B' binary. Anything else returns "".
        If VariabileStringa.Contains(";") Then VariabileStringa = Mid(VariabileStringa, 1, InStr(VariabileStringa, ";") - 1).Trim
        If String.IsNullOrEmpty(VariabileStringa) Then GoTo stop_altriformati

        'Effettua una prima conversione da formatoBaseHex o Decimal Unsigned con segno + o -

        If VariabileStringa.Contains("0X") Then

            VariabileStringa = Mid(VariabileStringa, InStr(VariabileStringa, "0X") + 2).Trim
            Dim StringaConvert As String = ""

            For Indice_SingleChar As Integer = 1 To VariabileStringa.Length
                Dim SingleChar As String = Mid(VariabileStringa, Indice_SingleChar, 1)
                ' Digits are read up to the first non-hex character, so "0x1FZ" reads 1F. The text
                ' is already upper-cased, so a–f count.
                If ImmissioneTesto_Hex(SingleChar) = Nothing Then Exit For
                StringaConvert &= SingleChar
            Next

            'VariabileStringa contiene stringa con valore HEXA
            If String.IsNullOrEmpty(StringaConvert) Then GoTo stop_altriformati
            'VariabileStringa contiene una rappresentazione esadecimale multiplo di 2
            Dim MycognumberChar As Byte = NumBytes * 2
            ' Keeps the rightmost NumBytes*2 digits: NumBytes 1 with 0x1234 gives 34h.
            If StringaConvert.Length > MycognumberChar Then StringaConvert = Mid(StringaConvert, StringaConvert.Length - MycognumberChar + 1, MycognumberChar)
            If String.IsNullOrEmpty(StringaConvert) Then GoTo stop_altriformati

            If Not Signed Then

                StrToDecStr = Str(CInt("&H" & StringaConvert)).Trim

            Else

                ' The sign bit depends on how many digits were given, not on NumBytes. "FF" has
                ' limit 127 and gives -1, "80" gives -128, and a lone "F" has limit 7 and gives
                ' -1.
                Dim signedControlVariable As Double = Int(16 ^ StringaConvert.Length / 2) - 1
                Dim signedDivergeValue As Double = CDbl("&H" & StringaConvert)
                If signedDivergeValue > signedControlVariable Then
                    StrToDecStr = Str(CInt(signedDivergeValue - (16 ^ StringaConvert.Length))).Trim
                Else
                    StrToDecStr = Str(CInt("&H" & StringaConvert)).Trim
                End If

            End If

        ElseIf VariabileStringa.Contains(".") Then

            Dim MyNegativo As String = ""
            ' The sign is the character just before the dot, so "-.5" is negative but "- .5" is
            ' not.
            If InStr(VariabileStringa, ".") > 1 Then MyNegativo = Mid(VariabileStringa, InStr(VariabileStringa, ".") - 1, 1)
            VariabileStringa = Mid(VariabileStringa, InStr(VariabileStringa, ".") + 1)
            If String.IsNullOrEmpty(VariabileStringa) Then GoTo stop_altriformati

            Dim stringadecimal As String = ""

            For Indice_SingleChar As Integer = 1 To VariabileStringa.Length
                Dim SingleChar As String = Mid(VariabileStringa, Indice_SingleChar, 1)
                If ImmissioneTesto_DecUnsigned(SingleChar) = Nothing Then Exit For
                stringadecimal &= SingleChar
            Next


            If String.IsNullOrEmpty(stringadecimal) Then GoTo stop_altriformati
            Dim MyInteger As Integer = CInt(stringadecimal)
            Dim InputString As String = Str(MyInteger).Trim
            ' Zero never gets a minus sign.
            If Not MyInteger = 0 And MyNegativo = "-" Then InputString = "-" & InputString

            If Not Signed Then

                If MyNegativo = "-" And Not MyInteger = 0 Then
                    ' Unsigned negatives wrap over NumBytes bytes: "-.1" with NumBytes 1 gives
                    ' 255.
                    MyInteger = CInt(InputString) + 256 ^ NumBytes
                    InputString = CStr(MyInteger).Trim
                End If

            End If

            StrToDecStr = InputString

        ElseIf VariabileStringa.Contains("B'") Then

            VariabileStringa = Mid(VariabileStringa, InStr(VariabileStringa, "B'") + 2)
            Dim StringaDecimal As String = ""

            For Indice_SingleChar As Integer = 1 To VariabileStringa.Length
                Dim SingleChar As String = Mid(VariabileStringa, Indice_SingleChar, 1)
                If SingleChar <> "0" And SingleChar <> "1" Then Exit For
                StringaDecimal &= SingleChar
            Next

            ' When no binary digits follow B', the result is "0".
            StrToDecStr = BinToDecString(StringaDecimal, Signed)


        End If


stop_altriformati:

    End Function

    Public Structure CRC16


        Dim CRC16_H As Byte
        Dim CRC16_L As Byte

    End Structure

    ''' <summary>
    ''' Computes a CRC-16 by shifting the register right once per input bit. Data bits are taken
    ''' least significant first, with the reflected polynomial A001h and a start value of FFFFh (the
    ''' same parameters as CRC-16/MODBUS). An empty array returns FFFFh, so both result bytes are
    ''' FFh.
    ''' </summary>
    Public Function Calc_CRC16(Bytes() As Byte) As CRC16

        'Algoritmo di calcolo CRC16 secondo il modello ricostruito dal
        'firmware montato a bordo del programmatore.
        'N.B. Il firmware calcola le cifre autocorrettive partendo
        'dallultimo byte dellultimo pacchetto da inviare alla memoria
        'oggetto ed arrivando al Byte Iniziale del primo pacchetto da
        'inviare.
        '
        'Calcola la cifra HindHex in HHH e la cifra LowHex in HHL al momento
        'dellinserimento nel pacchetto di invio, scrive quindi prima il byte
        'piu significativo in HHL ed a seguire quellHigh.

        Dim Register As Integer = &HFFFF
        Dim SideBit As Byte
        Dim CRC16 As CRC16


        For A As Integer = 0 To Bytes.Length - 1
            Dim Xbyte As Byte = Bytes(A)
            For Bits As Integer = 1 To 8
                ' The sum is 1 only when the register's low bit and the data bit differ, which is
                ' their XOR. When both bits are 1 the sum is 2 and no feedback is applied.
                SideBit = (Register Mod 2) + (Xbyte Mod 2)
                ' Register is never negative and stays within 16 bits, so halving with Int acts as
                ' a logical right shift.
                Register = Int(Register / 2)
                Xbyte = Int(Xbyte / 2)
                If SideBit = 1 Then
                    Register = Register Xor &HA001

                End If
            Next


        Next
        ' Splits the 16-bit register into bytes. For example, Register = 4B37h gives CRC16_L = 37h
        ' and CRC16_H = 4Bh.
        CRC16.CRC16_L = Register Mod 256
        CRC16.CRC16_H = Int(Register / 256)
        Calc_CRC16 = CRC16

    End Function

End Module
