''' <summary>
''' Flash copy holds 65536 bytes (addresses 0 to 65535) and the EEPROM copy 256 (0 to 255). An
''' address outside these ranges makes the array access throw.
''' </summary>
Module M_Modo_Editor

    ''''''EEPROM (Patterns)
    Public Virtual_FlashMemory(65536 - 1) As Byte
    Public Virtual_EEpromMemory(256 - 1) As Byte    'Memoria Eeprom

    ''''''-----------------------------------------------------
    Public Function ReadRangeFileMem(ByVal IndirizzoDecStart As UInt32, ByVal IndirizzoDecEnd As UInt32, ByVal Device As String) As System.Array
        Dim IndirizzoDecConteggio As UInt32      'Indirizzo di partenza esadecimale
        Dim Matrice_Eeprom As System.Array = Nothing    'Ritorno Funzione
        ' Both ends are inclusive and End must not be below Start: Start 16, End 19 gives 4 bytes.
        ' The result is a new array, separate from the memory copy.
        Dim Lenght_Eeprom(IndirizzoDecEnd - IndirizzoDecStart) As Byte    'Ritorno Funzione
        Dim PtrMx As Int32              'Puntatore

        IndirizzoDecConteggio = IndirizzoDecStart   'Carico L'indirizzo di partenza nell'indirizzo da convertire per rigirla in esadecimale

        For PtrMx = 0 To Lenght_Eeprom.Count - 1
            ' Device is matched case-sensitively; any other name yields zeros.
            If Device = "FLASH" Then
                Lenght_Eeprom(PtrMx) = Virtual_FlashMemory(IndirizzoDecConteggio)     'Carico il valore della memoria Eeprom simulata
            End If
            If Device = "EEPROM" Then
                Lenght_Eeprom(PtrMx) = Virtual_EEpromMemory(IndirizzoDecConteggio)     'Carico il valore della memoria Eeprom simulata
            End If
            IndirizzoDecConteggio = IndirizzoDecConteggio + 1   'Incremento l'indirizzo
        Next

        Matrice_Eeprom = Lenght_Eeprom  'Porto il tutto in output
        Return Matrice_Eeprom           'Ritorno il tutto

    End Function

    Public Function WriteRangeFileMem(ByVal IndirizzoDecStart As UInt32, ByVal Device As String, ByVal Matrice() As Byte) As Boolean
        Dim IndirizzoDecConteggio As UInt32              'Indirizzo di partenza esadecimale
        Dim Riuscita As Boolean = False         'Ritorno funzione
        Dim PtrMx As Int32                      'Puntatore

        IndirizzoDecConteggio = IndirizzoDecStart   'Carico L'indirizzo di partenza nell'indirizzo da convertire per rigirla in esadecimale

        ' An empty Matrice writes nothing. True is returned whenever the loop completes, whatever
        ' the Device name.
        For PtrMx = 0 To Matrice.Count - 1
            If Device = "FLASH" Then
                Virtual_FlashMemory(IndirizzoDecConteggio) = Matrice(PtrMx)     'Carico il valore della memoria Eeprom simulata Flash
            End If
            If Device = "EEPROM" Then
                Virtual_EEpromMemory(IndirizzoDecConteggio) = Matrice(PtrMx)     'Carico il valore della memoria Eeprom simulata Eeprom
            End If
            IndirizzoDecConteggio = IndirizzoDecConteggio + 1   'Incremento l'indirizzo
        Next
        Riuscita = True                         'Deposito in output la riuscita dell'operazione
        Return Riuscita                         'Ritorno l'esito
    End Function

    Public Function StrDecToBytesML(ByVal SignedValue As String, ByVal BytesLenght As Byte) As System.Array
        Dim ReturnValue As System.Array = Nothing   'Ritorno Funzione
        Dim ObjectArray() As Byte                   'Ritorno Funzione
        Dim PtrByte As Integer                      'Puntatore Locale
        Dim RealValue As Long                       'Valore Decimale della stringa
        Dim SignedBit As String                     'Bit di segno della stringa

        ' Only the first character sets the sign. The whole string must convert to Long or the
        ' next line throws.
        SignedBit = Mid(SignedValue, 1, 1)    'Prendo la parte di segno
        RealValue = SignedValue             'Prendo il valore della stringa
        If SignedBit = "-" Then     'La parte di segno è negativa
            ' Negatives become two's complement: "-1" in 2 bytes gives 65535, stored as FF FF.
            RealValue = RealValue + (256 ^ BytesLenght) 'Levo 256 elevato alla lunghezza in byte della stringa
        End If
        ' A value that does not fit in BytesLenght bytes returns Nothing.
        If RealValue >= 0 And RealValue < (256 ^ BytesLenght) Then     'Il valore deve essere minore di 256 elevato alla lunghezza in byte della stringa
            ReDim ObjectArray(BytesLenght - 1)      'Ridimensiono l'array in lunghezza per la stringa
            ' Most significant byte goes first: 300 in 2 bytes gives 01 2C.
            For PtrByte = BytesLenght - 1 To 0 Step -1  'Ripeto il tutto per la lunghezza del valore in byte a partire dall'ultimo in avanti
                ObjectArray(PtrByte) = RealValue Mod 256    'Prendo il Byte corrente e lo inserisco nell' array
                RealValue = Int(RealValue / 256)            'Divido il valore Reale per 256
            Next
            ReturnValue = ObjectArray   'Porto il tutto in uscita
        End If
        Return ReturnValue  'Ritorno il tutto
    End Function


End Module
