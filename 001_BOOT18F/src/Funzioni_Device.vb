' Talks to a device bootloader over the shared serial port. Each public routine fills a command
' buffer: byte 0 is the command, byte 1 a count, bytes 2–4 a 24-bit address sent least significant
' byte first, and any data starts at index 5. It passes that buffer to SendGetPacket and reads the
' outcome from the module-wide RetStat. SendGetPacket frames the buffer with BuildTxPacket, sends
' it through SerialWrite, and decodes the reply with SerialRead, which checks a checksum and drops
' as many leading reply bytes as the command had. The bulk routines walk memory images held as
' arrays of hex address/data string pairs, where "--" marks an unused entry, and update
' Form_Boot_18F with DoEvents so the UI stays live and can raise F_Abort_Request. Connetti_Device
' opens the session, the Verify routines read back and compare, and the ExitBoot routines leave
' the bootloader.
Imports System.IO.Ports
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Threading
Module Funzioni_Device
    Private Const STX As Byte = &HF ' Device START indicator
    Private Const ETX As Byte = &H4 ' Device END indicator
    ''' <summary>
    ''' BuildTxPacket puts DLE before any payload or checksum byte equal to one of these three
    ''' values, and SerialRead treats the byte after a DLE as plain data.
    ''' </summary>
    Private Const DLE As Byte = &H5 ' Device CONTROL indicator

#Region "Funzioni Device"
    ''' <summary>
    ''' Sends the two-byte query {&amp;H0, &amp;H2} and expects exactly two data bytes back: byte 1
    ''' becomes the major version and byte 0 the minor, each as a decimal string. For example, a
    ''' reply {5, 2} gives Major "2" and Minor "5". Any other reply leaves both strings empty, which
    ''' Connetti_Device and ExitBoot read as no bootloader answer.
    ''' </summary>
    Public Function ReadVersion() As BootVersion
        Dim MyBuffer(1) As Byte
        Dim RxBuffer() As Byte
        Dim OutBoot_Version As BootVersion

        MyBuffer(0) = &H0
        MyBuffer(1) = &H2
        RxBuffer = SendGetPacket(MyBuffer)
        OutBoot_Version.BootVersion_Major = ""
        OutBoot_Version.BootVersion_Minor = ""
        ' The failure paths of SendGetPacket return a one-element array, so requiring length 2
        ' also filters those out.
        If RxBuffer.Length = 2 Then
            OutBoot_Version.BootVersion_Major = Trim(Str(RxBuffer(1)))
            OutBoot_Version.BootVersion_Minor = Trim(Str(RxBuffer(0)))
        End If

        Return OutBoot_Version
    End Function

    ''' <summary>
    ''' Uses the same query shape and decoding as ReadVersion, but the command byte comes from
    ''' CheckAndExit.testcode, which gives Connetti_Device a second probe. Empty strings again mean
    ''' there was no valid two-byte reply.
    ''' </summary>
    Public Function ReadVersion_2() As BootVersion
        Dim OutBoot_Version As BootVersion

        OutBoot_Version.BootVersion_Major = ""
        OutBoot_Version.BootVersion_Minor = ""

        Dim MyBuffer(1) As Byte
        MyBuffer(0) = CheckAndExit.testcode
        MyBuffer(1) = &H2
        Dim RxBuffer() As Byte = SendGetPacket(MyBuffer)
        If RxBuffer.Length = 2 Then
            OutBoot_Version.BootVersion_Major = Trim(Str(RxBuffer(1)))
            OutBoot_Version.BootVersion_Minor = Trim(Str(RxBuffer(0)))
        End If
        Return OutBoot_Version
    End Function

    ''' <summary>
    ''' VectorHex is a six-digit hex address split into three bytes, low byte first: "3FFFFE" fills
    ''' the buffer with FE, FF, 3F. Two bytes are read there with command &amp;H1, combined
    ''' little-endian and divided by 32. For example, a reply {&amp;H40, &amp;H12} gives &amp;H1240
    ''' = 4672, and 4672 / 32 = 146, returned as a string.
    ''' </summary>
    Public Function ReadDeviceID(ByRef VectorHex As String) As String
        ' Preset to -1 because SendGetPacket leaves RetStat untouched when the port is closed;
        ' this way a closed port still ends in "0".
        RetStat = -1

        Dim MyBuffer(4) As Byte
        MyBuffer(0) = &H1
        MyBuffer(1) = &H2
        ' Mid from position 5 takes the rest of the string, so the three bytes line up only when
        ' VectorHex has exactly six digits.
        MyBuffer(2) = CUInt("&H" & Mid(VectorHex, 5))
        MyBuffer(3) = CUInt("&H" & Mid(VectorHex, 3, 2))
        MyBuffer(4) = CUInt("&H" & Mid(VectorHex, 1, 2))

        Dim RxBuffer() As Byte = SendGetPacket(MyBuffer)
        If RetStat <= 0 Then
            ReadDeviceID = "0"
            Exit Function
        End If

        ' The division is floating-point, so a raw value not divisible by 32 yields a fractional
        ' string: 4688 / 32 gives "146.5".
        ReadDeviceID = (RxBuffer(1) * 256 + RxBuffer(0)) / 32
    End Function

    ''' <summary>
    ''' Reads Lunghezza bytes at a six-digit hex address with command &amp;H1 and folds them into
    ''' one decimal number. With Inverso exactly "False" the first byte is most significant; any
    ''' other value makes it least significant. For example, bytes {&amp;H12, &amp;H34} give 4660 in
    ''' the first case and 13330 in the second. A negative RetStat returns an empty string.
    ''' </summary>
    Public Function ReadDECValue_Device(ByVal IndirizzoHex As String, ByVal Lunghezza As String, ByVal Inverso As String) As String
        Dim MyBuffer(4) As Byte
        Dim DecValue As Long
        ReadDECValue_Device = ""
        MyBuffer(0) = &H1
        MyBuffer(1) = Val(Lunghezza)
        MyBuffer(2) = CUInt("&H" & Mid(IndirizzoHex, 5))
        MyBuffer(3) = CUInt("&H" & Mid(IndirizzoHex, 3, 2))
        MyBuffer(4) = CUInt("&H" & Mid(IndirizzoHex, 1, 2))

        Dim RxBuffer() As Byte = SendGetPacket(MyBuffer)
        If RetStat < 0 Then
            Exit Function
        End If
        ' Lunghezza is a string, so Lunghezza - 1 relies on implicit numeric conversion; the
        ' Double index is converted back to an integer when it indexes RxBuffer.
        For I As Double = 0 To Val(Lunghezza - 1)
            If Inverso = "False" Then
                DecValue += RxBuffer(I) * (256 ^ (Val(Lunghezza - 1) - I))
            Else
                DecValue += RxBuffer(I) * (256 ^ I)
            End If
        Next

        ReadDECValue_Device = Trim(Str(DecValue))
    End Function

    ''' <summary>
    ''' Fills FileMemory with the device's program, user and data memory, in that order, one entry
    ''' per byte: a six-digit hex address and a two-digit hex value. kk is the running index across
    ''' all three regions and RQ the cumulative end index, so FileMemory must have at least as many
    ''' entries as the three ranges together. Returns 1 when every region is read, and -1 on abort
    ''' or on any failed or short reply.
    ''' </summary>
    Public Function ReadAll_CPU(ByRef FileMemory As IndirizzoHEX_DatoHEX()) As Short
        Dim IndirizzoDEC, RQ, Indirizzo1, kk As UInteger
        Dim IndirizzodHex As String
        Dim MyBuffer(4) As Byte
        ReadAll_CPU = -1
        ' Progress is counted in bytes, so the bar's maximum is the array length.
        Form_Boot_18F.PROGBAR_Device.Minimum = 0
        Form_Boot_18F.PROGBAR_Device.Maximum = FileMemory.Count
        Form_Boot_18F.PROGBAR_Device.Value = Form_Boot_18F.PROGBAR_Device.Minimum
        Form_Boot_18F.PROGBAR_Device.Visible = True
        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Reading..."
        kk = 0
        IndirizzodHex = ""
        My.Application.DoEvents()

        ' Range ends are inclusive hex strings, hence the + 1: PMRangeLow "000000" with
        ' PMRangeHigh "007FFF" gives 32768 bytes.
        RQ = CUInt("&H" & CPU_Spec.PMRangeHigh) + 1 - CUInt("&H" & CPU_Spec.PMRangeLow)
        Indirizzo1 = 0
        ' Each pass asks for at most MaxPacketSize bytes; with MaxPacketSize 32 and 100 bytes
        ' left, the passes request 32, 32, 32 and then 4.
        Do While kk < RQ
            ' Checked once per packet; a raised flag also skips the later regions, because their
            ' loops test it before sending anything.
            If F_Abort_Request Then
                Exit Do
            End If

            ' The count travels in a single byte, so MaxPacketSize must stay at or below 255.
            Dim BytesToRead As Byte
            If (RQ - kk) > Val(CPU_Spec.MaxPacketSize) Then
                BytesToRead = Val(CPU_Spec.MaxPacketSize)
            Else
                BytesToRead = RQ - kk
            End If

            ' Indirizzo1 is the offset inside the current region and restarts at 0 for each
            ' region, while kk keeps growing across regions.
            IndirizzoDEC = CUInt("&H" & CPU_Spec.PMRangeLow) + Indirizzo1
            MyBuffer(0) = &H1
            MyBuffer(1) = BytesToRead
            ' The address goes out least significant byte first: &H012345 is sent as 45, 23, 01.
            MyBuffer(2) = IndirizzoDEC Mod 256
            MyBuffer(3) = Int(IndirizzoDEC / 256) Mod 256
            MyBuffer(4) = Int(IndirizzoDEC / 65536) Mod 256

            Dim RxBuffer() As Byte = SendGetPacket(MyBuffer)

            ' A reply shorter than requested counts as an error, not as a partial read, so nothing
            ' from this chunk is stored.
            If (RetStat < 0) Or RetStat <> BytesToRead Then
                GoTo ERR_LETTURA
            End If

            ' RetStat holds the reply length set by SendGetPacket, which the test above has
            ' matched to BytesToRead.
            For I As Integer = 0 To RetStat - 1
                FileMemory(kk).IndirizzoHEX = Dec2Hex(IndirizzoDEC + I, 6)
                FileMemory(kk).DatoHEX = Dec2Hex(RxBuffer(I), 2)
                kk += 1
                Indirizzo1 += 1
            Next

            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Reading: " & IndirizzoDEC + BytesToRead & " (" & Int(kk / FileMemory.Count * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = kk
            My.Application.DoEvents()

        Loop

        ' RQ becomes the end index of the user region inside FileMemory; the loop resumes at the
        ' kk where the program region stopped.
        RQ = RQ + (CUInt("&H" & CPU_Spec.UMRangeHigh) + 1) - CUInt("&H" & CPU_Spec.UMRangeLow)
        Indirizzo1 = 0
        Do While kk < RQ
            If F_Abort_Request Then
                Exit Do
            End If

            Dim BytesToRead As Byte
            If (RQ - kk) > Val(CPU_Spec.MaxPacketSize) Then
                BytesToRead = Val(CPU_Spec.MaxPacketSize)
            Else
                BytesToRead = RQ - kk
            End If

            IndirizzoDEC = CUInt("&H" & CPU_Spec.UMRangeLow) + Indirizzo1
            MyBuffer(0) = &H1
            MyBuffer(1) = BytesToRead
            MyBuffer(2) = IndirizzoDEC Mod 256
            MyBuffer(3) = Int(IndirizzoDEC / 256) Mod 256
            MyBuffer(4) = Int(IndirizzoDEC / 65536) Mod 256

            Dim RxBuffer() As Byte = SendGetPacket(MyBuffer)

            If (RetStat < 0) Or RetStat <> BytesToRead Then
                GoTo ERR_LETTURA
            End If
            For I As Integer = 0 To RetStat - 1
                FileMemory(kk).IndirizzoHEX = Dec2Hex(IndirizzoDEC + I, 6)
                FileMemory(kk).DatoHEX = Dec2Hex(RxBuffer(I), 2)
                kk += 1
                Indirizzo1 += 1
            Next

            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Reading: " & IndirizzoDEC + BytesToRead & " (" & Int(kk / FileMemory.Count * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = kk
            My.Application.DoEvents()

        Loop

        '
        ' Lettura DataMemory
        '
        RQ = RQ + (CUInt("&H" & CPU_Spec.DMRangeHigh) + 1) - CUInt("&H" & CPU_Spec.DMRangeLow)
        ' RQ was just extended by the data-memory size, so data entries follow the user entries in
        ' FileMemory.
        Indirizzo1 = 0
        Do While kk < RQ
            If F_Abort_Request Then
                Exit Do
            End If

            Dim BytesToRead As Byte
            If (RQ - kk) > Val(CPU_Spec.MaxPacketSize) Then
                BytesToRead = Val(CPU_Spec.MaxPacketSize)
            Else
                BytesToRead = RQ - kk
            End If

            ' Data memory is read with command &H4 instead of &H1, and only the low 16 bits of its
            ' address are sent.
            IndirizzoDEC = (CUInt("&H" & CPU_Spec.DMRangeLow) And &HFFFF&) + Indirizzo1
            MyBuffer(0) = &H4
            MyBuffer(1) = BytesToRead
            MyBuffer(2) = IndirizzoDEC Mod 256
            MyBuffer(3) = Int(IndirizzoDEC / 256) Mod 256
            MyBuffer(4) = Int(IndirizzoDEC / 65536) Mod 256

            Dim RxBuffer() As Byte = SendGetPacket(MyBuffer)

            If (RetStat < 0) Or RetStat <> BytesToRead Then
                GoTo ERR_LETTURA
            End If
            For I As Integer = 0 To RetStat - 1
                ' The stored address is built from the full DMRangeLow plus the offset, not from
                ' the masked IndirizzoDEC, so it matches the addresses in the file image that
                ' VerifyAll_CPU compares.
                FileMemory(kk).IndirizzoHEX = Dec2Hex(CUInt("&H" & CPU_Spec.DMRangeLow) + Indirizzo1, 6)
                FileMemory(kk).DatoHEX = Dec2Hex(RxBuffer(I), 2)
                kk += 1
                Indirizzo1 += 1
            Next

            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Reading: " & IndirizzoDEC + BytesToRead & " (" & Int(kk / FileMemory.Count * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = kk
            My.Application.DoEvents()

        Loop
        ' An abort leaves the return value at -1 but is reported as an abort rather than an error.
        If F_Abort_Request = False Then
            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Reading: Done."
            ReadAll_CPU = 1
        Else
            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Reading: Abort."
        End If
        Form_Boot_18F.PROGBAR_Device.Visible = False
        Exit Function

' Reached on any failed or short reply; the return stays -1 and entries already filled are kept.
ERR_LETTURA:
        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Reading: Error."
        Form_Boot_18F.PROGBAR_Device.Visible = False
    End Function

    ''' <summary>
    ''' Folds bytes the same way as ReadDECValue_Device, but reads with command &amp;H8 and also
    ''' requires exactly Lunghezza bytes to come back.
    ''' </summary>
    Public Function ReadDECValue_I2CEE(ByVal IndirizzoHex As String, ByVal Lunghezza As String, ByVal Inverso As String) As String
        Dim MyBuffer(4) As Byte
        Dim DecValue As Long
        ReadDECValue_I2CEE = ""
        MyBuffer(0) = &H8
        MyBuffer(1) = Val(Lunghezza)
        MyBuffer(2) = CUInt("&H" & Mid(IndirizzoHex, 5))
        MyBuffer(3) = CUInt("&H" & Mid(IndirizzoHex, 3, 2))
        MyBuffer(4) = CUInt("&H" & Mid(IndirizzoHex, 1, 2))

        Dim RxBuffer() As Byte = SendGetPacket(MyBuffer)
        If RetStat < 0 Or RetStat <> Val(Lunghezza) Then
            Exit Function
        End If
        ' A one-byte reply of &HF7 gives an empty result. Since RetStat must already equal
        ' Lunghezza, this can only happen on one-byte reads, where a stored value of &HF7 is
        ' turned away as well.
        If RxBuffer.Length = 1 And RxBuffer(0) = &HF7 Then
            Exit Function
        End If
        For I As Double = 0 To Val(Lunghezza - 1)
            If Inverso = "False" Then
                DecValue += RxBuffer(I) * (256 ^ (Val(Lunghezza - 1) - I))
            Else
                DecValue += RxBuffer(I) * (256 ^ I)
            End If
        Next
        ReadDECValue_I2CEE = Trim(Str(DecValue))
    End Function

    ''' <summary>
    ''' Reads the external memory into FileMemory from address 0 upward, so entry kk always holds
    ''' address kk, and the array length decides how many bytes are read. Returns 1 when done, and
    ''' -1 on abort or on a failed or short reply.
    ''' </summary>
    Public Function ReadAll_I2CEE(ByRef FileMemory As IndirizzoHEX_DatoHEX()) As Short
        Dim IndirizzoDEC As UInteger
        Dim MyBuffer(4) As Byte
        ReadAll_I2CEE = -1
        Dim MaxBytesToRead, BytesToRead As Byte
        ' The packet size depends on the bootloader version read earlier. For example, "1"/"15"
        ' gives 115 and a 19-byte cap, while "2"/"0" gives 200 and uses MaxPacketSize.
        If Val(BOOTVersion_Major) * 100 + Val(BOOTVersion_Minor) >= 200 Then
            MaxBytesToRead = Val(CPU_Spec.MaxPacketSize)
        Else
            MaxBytesToRead = 19
        End If
        Form_Boot_18F.PROGBAR_Device.Minimum = 0
        Form_Boot_18F.PROGBAR_Device.Maximum = FileMemory.Count
        Form_Boot_18F.PROGBAR_Device.Value = Form_Boot_18F.PROGBAR_Device.Minimum
        Form_Boot_18F.PROGBAR_Device.Visible = True
        Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Reading..."
        Dim kk As UInteger = 0
        My.Application.DoEvents()
        Dim RQ As UInteger = FileMemory.Count
        Do While kk < RQ
            If F_Abort_Request Then
                Exit Do
            End If

            If (RQ - kk) > MaxBytesToRead Then
                BytesToRead = MaxBytesToRead
            Else
                BytesToRead = RQ - kk
            End If

            ' The address is the array index itself, so the three address bytes come straight from
            ' kk.
            IndirizzoDEC = kk
            MyBuffer(0) = &H8
            MyBuffer(1) = BytesToRead
            MyBuffer(2) = IndirizzoDEC Mod 256
            MyBuffer(3) = Int(IndirizzoDEC / 256) Mod 256
            MyBuffer(4) = Int(IndirizzoDEC / 65536) Mod 256

            Dim RxBuffer() As Byte = SendGetPacket(MyBuffer)

            If (RetStat < 0) Or RetStat <> BytesToRead Then
                GoTo ERR_LETTURA
            End If

            For I As Integer = 0 To RetStat - 1
                FileMemory(kk).IndirizzoHEX = Dec2Hex(IndirizzoDEC + I, 6)
                FileMemory(kk).DatoHEX = Dec2Hex(RxBuffer(I), 2)
                kk += 1
            Next

            Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Reading: " & IndirizzoDEC + BytesToRead & " (" & Int(kk / FileMemory.Count * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = kk
            My.Application.DoEvents()

        Loop
        If F_Abort_Request = False Then
            Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Reading: Done."
            ReadAll_I2CEE = 1
        Else
            Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Reading: Abort."
        End If
        Form_Boot_18F.PROGBAR_Device.Visible = False
        Exit Function

ERR_LETTURA:
        Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Reading: Error."
        Form_Boot_18F.PROGBAR_Device.Visible = False
    End Function

    ''' <summary>
    ''' Erases program and user memory in erase-block units with command &amp;H3. Each packet
    ''' carries a block count in byte 1, and the address advances by count × EraseBlock. Data memory
    ''' is then handled one erase block per packet with command &amp;H5 and a single 0xFF data byte.
    ''' Returns 1 after all three regions, -1 when any reply has a negative RetStat; there is no
    ''' abort check.
    ''' </summary>
    Public Function EraseAll_CPU() As Short
        Dim erase_number, kk, IndirizzoDEC As UInteger
        Dim MyBuffer(4) As Byte
        Dim BytesToErase As Byte
        Dim RxBuffer() As Byte

        EraseAll_CPU = -1

        '
        ' CPU PROGRAM MEMORY
        '
        Form_Boot_18F.PROGBAR_Device.Minimum = 0
        ' The bar counts erase blocks; IndirizzoDEC below is used as that block counter.
        Form_Boot_18F.PROGBAR_Device.Maximum = Int(CPU_DeviceMemory.Count / Val(CPU_Spec.EraseBlock))
        Form_Boot_18F.PROGBAR_Device.Value = Form_Boot_18F.PROGBAR_Device.Minimum
        Form_Boot_18F.PROGBAR_Device.Visible = True
        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Erasing..."
        IndirizzoDEC = 0
        My.Application.DoEvents()

        ' Counts the blocks needed to cover the range. The quotient is rounded on assignment to
        ' UInteger, and the check adds one when that many blocks fall short. For example, an
        ' 80-byte range with EraseBlock 64 gives 1.25, rounded to 1; since 64 < 80, 2 blocks are
        ' erased.
        erase_number = Int(CUInt("&H" + CPU_Spec.PMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.PMRangeLow)) / Val(CPU_Spec.EraseBlock)
        If (erase_number * Val(CPU_Spec.EraseBlock) < (CUInt("&H" + CPU_Spec.PMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.PMRangeLow))) Then
            erase_number += 1
            'Se il "resto" della divisione è diverso da 0 significa che ci sono degli indirizzi che non "rientrano" in 
            'nessuna ERASE_BLOCK. Si incrementa quindi il contatore in modo da comprendere anche questi ultimi
            Form_Boot_18F.PROGBAR_Device.Maximum += 1
        End If
        ' kk is the current byte address, starting at the low end of the region.
        kk = CUInt("&H" + CPU_Spec.PMRangeLow) 'Indirizzo DEC corrente
        Do While erase_number > 0
            'Calcolo dei bytes da cancellare nel pacchetto inviato
            If erase_number > Val(CPU_Spec.MaxPacketSize) Then
                BytesToErase = CInt(Val(CPU_Spec.MaxPacketSize))
            Else
                BytesToErase = erase_number
            End If
            erase_number -= BytesToErase
            MyBuffer(0) = &H3
            MyBuffer(1) = BytesToErase
            MyBuffer(2) = kk Mod 256
            MyBuffer(3) = Int(kk / 256) Mod 256
            MyBuffer(4) = Int(kk / 65536) Mod 256

            RxBuffer = SendGetPacket(MyBuffer)
            ' Only a negative RetStat counts as failure here; the reply length is not checked.
            If (RetStat < 0) Then
                GoTo ERR_CANCELLAZIONE
            End If

            ' Moves past the bytes just erased: 64 blocks of 64 bytes move kk forward by 4096.
            kk += (BytesToErase * Val(CPU_Spec.EraseBlock))
            IndirizzoDEC += BytesToErase

            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Erasing: " & kk & " (" & Int(IndirizzoDEC / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = IndirizzoDEC
            My.Application.DoEvents()

        Loop

        '
        ' CPU USER MEMORY
        '
        erase_number = Int(CUInt("&H" + CPU_Spec.UMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.UMRangeLow)) / Val(CPU_Spec.EraseBlock)
        If (erase_number * Val(CPU_Spec.EraseBlock) < (CUInt("&H" + CPU_Spec.UMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.UMRangeLow))) Then
            erase_number += 1
            'Se il "resto" della divisione è diverso da 0 significa che ci sono degli indirizzi che non "rientrano" in 
            'nessuna ERASE_BLOCK. Si incrementa quindi il contatore in modo da comprendere anche questi ultimi
            Form_Boot_18F.PROGBAR_Device.Maximum += 1
        End If

        ' The user region restarts kk at UMRangeLow while IndirizzoDEC keeps counting, so the
        ' progress bar carries on.
        kk = CUInt("&H" + CPU_Spec.UMRangeLow) 'Indirizzo DEC corrente
        Do While erase_number > 0
            'Calcolo dei bytes da cancellare nel pacchetto inviato
            If erase_number > Val(CPU_Spec.MaxPacketSize) Then
                BytesToErase = CInt(Val(CPU_Spec.MaxPacketSize))
            Else
                BytesToErase = erase_number
            End If
            erase_number -= BytesToErase
            MyBuffer(0) = &H3
            MyBuffer(1) = BytesToErase
            MyBuffer(2) = kk Mod 256
            MyBuffer(3) = Int(kk / 256) Mod 256
            MyBuffer(4) = Int(kk / 65536) Mod 256

            RxBuffer = SendGetPacket(MyBuffer)
            If (RetStat < 0) Then
                GoTo ERR_CANCELLAZIONE
            End If
            kk += (BytesToErase * Val(CPU_Spec.EraseBlock))
            IndirizzoDEC += (BytesToErase)

            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Erasing: " & kk & " (" & Int(IndirizzoDEC / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = IndirizzoDEC
            My.Application.DoEvents()

        Loop
        '
        ' Cancellazione DataMemory
        '
        ReDim MyBuffer(5)

        ' MyBuffer was just grown to six bytes so index 5 can carry the fill value; this count is
        ' also the number of data-memory packets.
        erase_number = Int(CUInt("&H" + CPU_Spec.DMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.DMRangeLow)) / Val(CPU_Spec.EraseBlock)
        If (erase_number * Val(CPU_Spec.EraseBlock) < (CUInt("&H" + CPU_Spec.DMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.DMRangeLow))) Then
            erase_number += 1
            'Se il "resto" della divisione è diverso da 0 significa che ci sono degli indirizzi che non "rientrano" in 
            'nessuna ERASE_BLOCK. Si incrementa quindi il contatore in modo da comprendere anche questi ultimi
            Form_Boot_18F.PROGBAR_Device.Maximum += 1
        End If
        BytesToErase = 1
        ' Only the low 16 bits of the data-memory start address are sent, as in the data reads of
        ' ReadAll_CPU.
        kk = CUInt("&H" + CPU_Spec.DMRangeLow) And &HFFFF& 'Indirizzo DEC corrente
        Do While erase_number > 0
            MyBuffer(0) = &H5
            ' The count byte is EraseBlock, but only one data byte, 255 at index 5, follows the
            ' address.
            MyBuffer(1) = CInt(Val(CPU_Spec.EraseBlock))
            MyBuffer(2) = kk Mod 256
            MyBuffer(3) = Int(kk / 256) Mod 256
            MyBuffer(4) = Int(kk / 65536) Mod 256
            MyBuffer(5) = 255

            RxBuffer = SendGetPacket(MyBuffer)
            If (RetStat < 0) Then
                GoTo ERR_CANCELLAZIONE
            End If
            IndirizzoDEC += 1
            erase_number -= 1
            kk += (Val(CPU_Spec.EraseBlock))
            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Erasing: " & CUInt("&H" + CPU_Spec.DMRangeLow) + Int(kk / Val(CPU_Spec.EraseBlock)) & " (" & Int(IndirizzoDEC / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = IndirizzoDEC
            My.Application.DoEvents()
        Loop

        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Erasing: Done."
        EraseAll_CPU = 1
        Form_Boot_18F.PROGBAR_Device.Visible = False
        Exit Function

ERR_CANCELLAZIONE:
        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Erasing: Error."
        Form_Boot_18F.PROGBAR_Device.Visible = False
    End Function

    ''' <summary>
    ''' Writes the file image into program and user memory one erase block at a time. Each erase
    ''' block that holds a pending file byte is erased with command &amp;H3 and then rebuilt as
    ''' EraseBlock / WriteBlock write blocks sent with command &amp;H2. Slots without a file byte
    ''' are sent as 0xFF, and write blocks with no file byte are not sent. Unless UpdateMode is 1 or
    ''' 2, data memory then follows as runs of consecutive addresses with command &amp;H5. Returns 1
    ''' when done, -1 on a negative RetStat.
    ''' </summary>
    Public Function WriteOver_CPU(ByVal FileMemory As IndirizzoHEX_DatoHEX()) As Short
        ' Room for the five header bytes plus one write block of data starting at index 5.
        Dim MyBuffer(Val(CPU_Spec.WriteBlock) + 4) As Byte
        Dim IndirizzoDEC, IndirizzoCancDec, IndirizzoCancDeca, NumeroBytesScritti, ERBL, BlockCount, indice1, i, indice2, k As UInteger
        Dim RxBuffer() As Byte
        Dim Skip_WriteBlock_Request As Boolean

        Form_Boot_18F.PROGBAR_Device.Minimum = 0
        Form_Boot_18F.PROGBAR_Device.Maximum = CInt(Int(CPU_DeviceMemory.Count / Val(CPU_Spec.EraseBlock)))
        Form_Boot_18F.PROGBAR_Device.Value = Form_Boot_18F.PROGBAR_Device.Minimum
        Form_Boot_18F.PROGBAR_Device.Visible = True
        WriteOver_CPU = -1

        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing..."
        My.Application.DoEvents()

        k = 0
        BlockCount = 0

        ' Write blocks per erase block: EraseBlock 64 with WriteBlock 32 gives 2.
        ERBL = CUInt(Val(CPU_Spec.EraseBlock) / Val(CPU_Spec.WriteBlock))
        ' Erase-block count for the program range, rounded up as in EraseAll_CPU; each erased
        ' block takes one off it.
        NumeroBytesScritti = Int(CUInt("&H" + CPU_Spec.PMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.PMRangeLow)) / Val(CPU_Spec.EraseBlock)
        If NumeroBytesScritti * Val(CPU_Spec.EraseBlock) < (CUInt("&H" + CPU_Spec.PMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.PMRangeLow)) Then
            NumeroBytesScritti += 1
            Form_Boot_18F.PROGBAR_Device.Maximum = Form_Boot_18F.PROGBAR_Device.Maximum + 1
        End If

        ' Starts at the entry whose address string equals PMRangeLow exactly. If none matches, k
        ' ends at FileMemory.Count and the region loop exits at once.
        For k = 0 To FileMemory.Count - 1
            If FileMemory(k).IndirizzoHEX = CPU_Spec.PMRangeLow Then
                Exit For
            End If
        Next

        indice1 = 0
        i = 0
        indice2 = 0
        Do While NumeroBytesScritti > 0

            If k = FileMemory.Count Then
                Exit Do
            End If
            ' Skips entries marked "--", which hold no data.
            Do While FileMemory(k).IndirizzoHEX = "--" Or FileMemory(k).IndirizzoHEX = "--"
                k += 1
                If k = FileMemory.Count Then
                    Exit Do
                End If
            Loop
            If k = FileMemory.Count Then
                Exit Do
            End If

            IndirizzoDEC = CUInt("&H" & FileMemory(k).IndirizzoHEX)
            ' Rounds down to the start of the erase block, which requires EraseBlock to be a power
            ' of two. For example, address &H1234 with EraseBlock 64 gives 4660 And Not 63 = 4608
            ' = &H1200.
            IndirizzoCancDec = IndirizzoDEC And Not CLng(Val(CPU_Spec.EraseBlock) - 1)
            ' Erase ERASE BLOCK
            MyBuffer(0) = &H3
            ' A count of 1 means exactly one erase block per packet.
            MyBuffer(1) = &H1
            MyBuffer(2) = IndirizzoCancDec Mod 256
            MyBuffer(3) = Int(IndirizzoCancDec / 256) Mod 256
            MyBuffer(4) = Int(IndirizzoCancDec / 65536) Mod 256

            RxBuffer = SendGetPacket(MyBuffer)
            If (RetStat < 0) Then
                GoTo ERR_SCRITTURA
            End If
            BlockCount += 1
            NumeroBytesScritti -= 1
            indice1 = ERBL
            IndirizzoCancDeca = IndirizzoCancDec
            ' Fills each write block of the erased block in address order; Skip_WriteBlock_Request
            ' stays True unless a file byte lands in it.
            For Mycount As Long = 0 To indice1 - 1
                Skip_WriteBlock_Request = True
                i = 0
                For Posizione As Double = 0 To Val(CPU_Spec.WriteBlock) - 1
                    ' Slots before the first file address in this erase block are padding.
                    If IndirizzoCancDeca + i < IndirizzoDEC Then
                        MyBuffer(5 + Posizione) = &HFF
                    Else
                        If Not (FileMemory(k).IndirizzoHEX = "--") And Not (FileMemory(k).IndirizzoHEX = "--") Then
                            ' The next file entry goes into this slot only if its address is the
                            ' slot's address; otherwise the slot is padding and k waits for its
                            ' own slot.
                            If CUInt("&H" & FileMemory(k).IndirizzoHEX) = IndirizzoCancDeca + i Then
                                Skip_WriteBlock_Request = False
                                MyBuffer(5 + Posizione) = CByte("&H" & FileMemory(k).DatoHEX)
                                k += 1
                                If k = FileMemory.Count Then
                                    Exit For
                                End If
                            Else
                                MyBuffer(5 + Posizione) = &HFF
                            End If
                        Else
                            MyBuffer(5 + Posizione) = &HFF
                        End If
                    End If
                    i += 1
                Next
                If k = FileMemory.Count Then
                    Exit For
                End If
                If Skip_WriteBlock_Request = False Then
                    ' Write WRITE BLOCK
                    MyBuffer(0) = &H2
                    MyBuffer(1) = &H1
                    MyBuffer(2) = IndirizzoCancDeca Mod 256
                    MyBuffer(3) = Int(IndirizzoCancDeca / 256) Mod 256
                    MyBuffer(4) = Int(IndirizzoCancDeca / 65536) Mod 256

                    RxBuffer = SendGetPacket(MyBuffer)
                    If (RetStat < 0) Then
                        GoTo ERR_SCRITTURA
                    End If
                End If
                ' The next write block starts WriteBlock bytes further on, still inside the same
                ' erase block.
                IndirizzoCancDeca += Val(CPU_Spec.WriteBlock)
            Next

            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing: " & Val(CPU_Spec.EraseBlock) * BlockCount & " (" & Int(BlockCount / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = BlockCount
            My.Application.DoEvents()

        Loop

        ' The user region repeats the program-region procedure; BlockCount keeps rising so the
        ' progress bar continues.
        NumeroBytesScritti = Int(CUInt("&H" + CPU_Spec.UMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.UMRangeLow)) / Val(CPU_Spec.EraseBlock)
        If NumeroBytesScritti * Val(CPU_Spec.EraseBlock) < (CUInt("&H" + CPU_Spec.UMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.UMRangeLow)) Then
            NumeroBytesScritti += 1
            'Se il "resto" della divisione è diverso da 0 significa che ci sono degli indirizzi che non "rientrano" in 
            'nessuna ERASE_BLOCK. Si incrementa quindi il contatore in modo da comprendere anche questi ultimi
            Form_Boot_18F.PROGBAR_Device.Maximum += 1
        End If

        For k = 0 To FileMemory.Count - 1
            If FileMemory(k).IndirizzoHEX = CPU_Spec.UMRangeLow Then
                Exit For
            End If
        Next

        indice1 = 0
        i = 0
        indice2 = 0
        Do While NumeroBytesScritti > 0

            If k = FileMemory.Count Then
                Exit Do
            End If
            Do While FileMemory(k).IndirizzoHEX = "--" Or FileMemory(k).IndirizzoHEX = "--"
                k += 1
                If k = FileMemory.Count Then
                    Exit Do
                End If
            Loop
            If k = FileMemory.Count Then
                Exit Do
            End If

            IndirizzoDEC = CUInt("&H" & FileMemory(k).IndirizzoHEX)
            IndirizzoCancDec = IndirizzoDEC And Not CLng(Val(CPU_Spec.EraseBlock) - 1)
            ' Erase ERASE BLOCK
            MyBuffer(0) = &H3
            MyBuffer(1) = &H1
            MyBuffer(2) = IndirizzoCancDec Mod 256
            MyBuffer(3) = Int(IndirizzoCancDec / 256) Mod 256
            MyBuffer(4) = Int(IndirizzoCancDec / 65536) Mod 256

            RxBuffer = SendGetPacket(MyBuffer)
            If (RetStat < 0) Then
                GoTo ERR_SCRITTURA
            End If
            BlockCount += 1
            NumeroBytesScritti -= 1
            indice1 = ERBL
            IndirizzoCancDeca = IndirizzoCancDec
            For Mycount As Long = 0 To indice1 - 1
                Skip_WriteBlock_Request = True
                i = 0
                For Posizione As Double = 0 To Val(CPU_Spec.WriteBlock) - 1
                    If IndirizzoCancDeca + i < IndirizzoDEC Then
                        MyBuffer(5 + Posizione) = &HFF
                    Else
                        If Not (FileMemory(k).IndirizzoHEX = "--") And Not (FileMemory(k).IndirizzoHEX = "--") Then
                            If CUInt("&H" & FileMemory(k).IndirizzoHEX) = IndirizzoCancDeca + i Then
                                Skip_WriteBlock_Request = False
                                MyBuffer(5 + Posizione) = CByte("&H" & FileMemory(k).DatoHEX)
                                k += 1
                                If k = FileMemory.Count Then
                                    Exit For
                                End If
                            Else
                                MyBuffer(5 + Posizione) = &HFF
                            End If
                        Else
                            MyBuffer(5 + Posizione) = &HFF
                        End If
                    End If
                    i += 1
                Next
                If k = FileMemory.Count Then
                    Exit For
                End If
                If Skip_WriteBlock_Request = False Then
                    ' Write WRITE BLOCK
                    MyBuffer(0) = &H2
                    MyBuffer(1) = &H1
                    MyBuffer(2) = IndirizzoCancDeca Mod 256
                    MyBuffer(3) = Int(IndirizzoCancDeca / 256) Mod 256
                    MyBuffer(4) = Int(IndirizzoCancDeca / 65536) Mod 256

                    RxBuffer = SendGetPacket(MyBuffer)
                    If (RetStat < 0) Then
                        GoTo ERR_SCRITTURA
                    End If
                End If
                IndirizzoCancDeca += Val(CPU_Spec.WriteBlock)
            Next

            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing: " & Val(CPU_Spec.EraseBlock) * BlockCount & " (" & Int(BlockCount / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = BlockCount
            My.Application.DoEvents()

        Loop

        ' Data memory is left out when UpdateMode is 1 or 2.
        If Not (UpdateMode = 2) And Not (UpdateMode = 1) Then

            ' Here the bound is a byte count, not a block count, and i counts the entries
            ' consumed.
            NumeroBytesScritti = CUInt("&H" + CPU_Spec.DMRangeHigh) + 1 - CUInt("&H" + CPU_Spec.DMRangeLow)

            For k = 0 To FileMemory.Count - 1
                If FileMemory(k).IndirizzoHEX = CPU_Spec.DMRangeLow Then
                    Exit For
                End If
            Next

            i = 0
            indice2 = 0

            ' Data packets carry up to MaxPacketSize bytes, so the buffer is resized for that.
            ReDim MyBuffer(CDbl(CPU_Spec.MaxPacketSize) + 4)

            Do While i < NumeroBytesScritti - 1
                If k = FileMemory.Count Then
                    Exit Do
                End If

                ' Skipped entries still count against the range size through i.
                Do While FileMemory(k).IndirizzoHEX = "--" Or FileMemory(k).DatoHEX = "--"
                    k += 1
                    i += 1
                    If k = FileMemory.Count Then
                        Exit Do
                    End If
                Loop
                If k = FileMemory.Count Then
                    Exit Do
                End If
                IndirizzoDEC = CUInt("&H" & FileMemory(k).IndirizzoHEX)
                indice1 = 0

                ' Gathers a run of consecutive addresses. It stops at MaxPacketSize bytes, an
                ' empty entry, the end of the array, or an address gap. For example, entries at
                ' &H10, &H11 and &H13 give a two-byte packet, and the next pass starts at &H13.
                For Posizione As Double = 0 To Val(CPU_Spec.MaxPacketSize) - 1
                    If FileMemory(k).DatoHEX = "--" Then
                        Exit For
                    End If

                    MyBuffer(5 + Posizione) = CByte("&H" & FileMemory(k).DatoHEX)
                    indice1 += 1
                    k += 1
                    i += 1
                    If k = FileMemory.Count Then
                        Exit For
                    End If

                    If FileMemory(k).IndirizzoHEX = "--" Then
                        Exit For
                    End If

                    If CUInt("&H" & FileMemory(k).IndirizzoHEX) <> IndirizzoDEC + Posizione + 1 Then
                        Exit For
                    End If
                Next

                If k = FileMemory.Count Then
                    Exit Do
                End If

                ' As with data reads and erases, only the low 16 bits of the address are sent;
                ' indice1 is the run length.
                IndirizzoDEC = IndirizzoDEC And &HFFFF&
                MyBuffer(0) = &H5
                MyBuffer(1) = CByte(indice1)
                MyBuffer(2) = IndirizzoDEC Mod 256
                MyBuffer(3) = Int(IndirizzoDEC / 256) Mod 256
                MyBuffer(4) = Int(IndirizzoDEC / 65536) Mod 256

                RxBuffer = SendGetPacket(MyBuffer)
                If (RetStat < 0) Then
                    GoTo ERR_SCRITTURA
                End If

                indice1 = 0
                If (i Mod Val(CPU_Spec.EraseBlock)) = 0 Then
                    Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing: " & (i And CLng(Val(CPU_Spec.EraseBlock - 1) + BlockCount)) & " (" & Int((i And CLng(Val(CPU_Spec.EraseBlock - 1) + BlockCount)) / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
                    Form_Boot_18F.PROGBAR_Device.Value = i And CLng(Val(CPU_Spec.EraseBlock - 1) + BlockCount)
                    My.Application.DoEvents()
                End If
            Loop
        End If

        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing: Done."
        WriteOver_CPU = 1
        Form_Boot_18F.PROGBAR_Device.Visible = False
        Exit Function

ERR_SCRITTURA:
        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing: Error."
        Form_Boot_18F.PROGBAR_Device.Visible = False
    End Function


    ''' <summary>
    ''' Writes the file image into program, user and data memory one write block at a time, with no
    ''' erase step, walking addresses in order. Each entry goes into its own slot, gaps become 0xFF,
    ''' and a block holding no file byte is not sent. Program and user blocks use command &amp;H2
    ''' with count 1; data blocks use command &amp;H5 with count WriteBlock. Returns 1 when all
    ''' three regions are walked, -1 on a negative RetStat.
    ''' </summary>
    Public Function WriteAll_CPU(ByVal FileMemory As IndirizzoHEX_DatoHEX()) As Short
        Dim MyBuffer(Val(CPU_Spec.WriteBlock) + 4) As Byte
        Dim RxBuffer() As Byte
        Dim IndirizzoDEC, IndirizzoCancDec, indice1, NumeroBytesScritti, k As UInteger
        Dim incrementoindice2, BlockCount As UInteger
        Dim Skip_WriteBlock_Request As Boolean

        WriteAll_CPU = -1

        Form_Boot_18F.PROGBAR_Device.Minimum = 0
        Form_Boot_18F.PROGBAR_Device.Maximum = CInt(Int(FileMemory.Count / Val(CPU_Spec.WriteBlock)))
        Form_Boot_18F.PROGBAR_Device.Value = Form_Boot_18F.PROGBAR_Device.Minimum
        Form_Boot_18F.PROGBAR_Device.Visible = True
        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing..."
        BlockCount = 0
        k = 0
        My.Application.DoEvents()

        ' Write blocks in the program range, rounded up. Every block walked uses one, whether it
        ' is sent or not.
        NumeroBytesScritti = Int(CUInt("&H" & CPU_Spec.PMRangeHigh) + 1 - CUInt("&H" & CPU_Spec.PMRangeLow)) / Val(CPU_Spec.WriteBlock)
        If (NumeroBytesScritti * Val(CPU_Spec.WriteBlock) < (CUInt("&H" & CPU_Spec.PMRangeHigh) + 1 - CUInt("&H" & CPU_Spec.PMRangeLow))) Then
            NumeroBytesScritti += 1
            Form_Boot_18F.PROGBAR_Device.Maximum += 1
        End If

        For k = 0 To FileMemory.Count - 1
            If FileMemory(k).IndirizzoHEX = CPU_Spec.PMRangeLow Then
                Exit For
            End If
        Next

        ' incrementoindice2 = 0 means entry k is the next byte to place; a positive value counts
        ' padding slots since the last byte placed.
        incrementoindice2 = 0
        indice1 = 0

        Do While NumeroBytesScritti > 0
            If k = FileMemory.Count Then
                Exit Do
            End If

            If Not (FileMemory(k).IndirizzoHEX = "--") Then

                ' A fresh start aligns the block to the WriteBlock boundary below entry k; while
                ' padding, the walk simply moves on to the next block.
                If incrementoindice2 = 0 Then
                    IndirizzoCancDec = CUInt("&H" & FileMemory(k).IndirizzoHEX) And Not CLng(Val(CPU_Spec.WriteBlock) - 1)
                Else
                    IndirizzoCancDec += Val(CPU_Spec.WriteBlock)
                End If

                Skip_WriteBlock_Request = True
                ' Worked case with WriteBlock 4 and entries at &H10, &H11, &H13. Slot 0 gets the
                ' byte for &H10, and &H11 follows directly, so k advances. Slot 1 gets the byte
                ' for &H11, but &H13 is not &H12, so padding starts. Slot 2 is 0xFF, and since
                ' &H13 is the next slot's address, k advances. Slot 3 gets the byte for &H13.
                For Posizione As Double = 0 To Val(CPU_Spec.WriteBlock) - 1
                    'Riconoscimento quando il blocco e completo da scrivere, ovvero != "--"
                    If incrementoindice2 = 0 Then
                        MyBuffer(5 + Posizione) = CByte("&H" & FileMemory(k).DatoHEX)
                        Skip_WriteBlock_Request = False
                    Else
                        MyBuffer(5 + Posizione) = &HFF
                    End If
                    ' Looks ahead at entry k + 1 to decide whether the next slot continues the
                    ' run.
                    If Not (FileMemory(k + 1).IndirizzoHEX = "--") Then
                        IndirizzoDEC = CUInt("&H" + FileMemory(k + 1).IndirizzoHEX)
                        If IndirizzoDEC = IndirizzoCancDec + Posizione + 1 Then
                            incrementoindice2 = 0
                            k += 1
                        Else
                            incrementoindice2 += 1
                        End If
                    Else
                        incrementoindice2 += 1
                    End If
                Next

                BlockCount += 1
                NumeroBytesScritti -= 1

                ' Write WRITE BLOCK
                If Skip_WriteBlock_Request = False Then
                    MyBuffer(0) = &H2
                    MyBuffer(1) = &H1
                    MyBuffer(2) = IndirizzoCancDec Mod 256
                    MyBuffer(3) = Int(IndirizzoCancDec / 256) Mod 256
                    MyBuffer(4) = Int(IndirizzoCancDec / 65536) Mod 256

                    RxBuffer = SendGetPacket(MyBuffer)
                    If (RetStat < 0) Then
                        GoTo ERR_SCRITTURA
                    End If
                End If

            Else
                ' Empty entries are counted; every WriteBlock of them uses up one block of the
                ' count, so a region full of "--" still ends.
                indice1 += 1
                If indice1 >= Val(CPU_Spec.WriteBlock) Then
                    indice1 += 1
                    NumeroBytesScritti -= 1
                    indice1 = 0
                End If
            End If

            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing: " & Val(CPU_Spec.WriteBlock) * BlockCount & " (" & Int(BlockCount / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = BlockCount
            My.Application.DoEvents()

        Loop

        ' The user region runs the same walk, with k restarted at the entry whose address equals
        ' UMRangeLow.
        NumeroBytesScritti = Int(CUInt("&H" & CPU_Spec.UMRangeHigh) + 1 - CUInt("&H" & CPU_Spec.UMRangeLow)) / Val(CPU_Spec.WriteBlock)
        If (NumeroBytesScritti * Val(CPU_Spec.WriteBlock) < (CUInt("&H" & CPU_Spec.UMRangeHigh) + 1 - CUInt("&H" & CPU_Spec.UMRangeLow))) Then
            NumeroBytesScritti += 1
            Form_Boot_18F.PROGBAR_Device.Maximum += 1
        End If

        For k = 0 To FileMemory.Count - 1
            If FileMemory(k).IndirizzoHEX = CPU_Spec.UMRangeLow Then
                Exit For
            End If
        Next

        incrementoindice2 = 0
        indice1 = 0

        Do While NumeroBytesScritti > 0
            If k = FileMemory.Count Then
                Exit Do
            End If

            If Not (FileMemory(k).IndirizzoHEX = "--") Then

                If incrementoindice2 = 0 Then
                    IndirizzoCancDec = CUInt("&H" & FileMemory(k).IndirizzoHEX) And Not CLng(Val(CPU_Spec.WriteBlock) - 1)
                Else
                    IndirizzoCancDec += Val(CPU_Spec.WriteBlock)
                End If

                Skip_WriteBlock_Request = True
                For Posizione As Double = 0 To Val(CPU_Spec.WriteBlock) - 1
                    'Riconoscimento quando il blocco e completo da scrivere, ovvero != "--"
                    If incrementoindice2 = 0 Then
                        MyBuffer(5 + Posizione) = CByte("&H" & FileMemory(k).DatoHEX)
                        Skip_WriteBlock_Request = False
                    Else
                        MyBuffer(5 + Posizione) = &HFF
                    End If
                    If Not (FileMemory(k + 1).IndirizzoHEX = "--") Then
                        IndirizzoDEC = CUInt("&H" + FileMemory(k + 1).IndirizzoHEX)
                        If IndirizzoDEC = IndirizzoCancDec + Posizione + 1 Then
                            incrementoindice2 = 0
                            k += 1
                        Else
                            incrementoindice2 += 1
                        End If
                    Else
                        incrementoindice2 += 1
                    End If
                Next

                BlockCount += 1
                NumeroBytesScritti -= 1

                ' Write WRITE BLOCK
                If Skip_WriteBlock_Request = False Then
                    MyBuffer(0) = &H2
                    MyBuffer(1) = &H1
                    MyBuffer(2) = IndirizzoCancDec Mod 256
                    MyBuffer(3) = Int(IndirizzoCancDec / 256) Mod 256
                    MyBuffer(4) = Int(IndirizzoCancDec / 65536) Mod 256

                    RxBuffer = SendGetPacket(MyBuffer)
                    If (RetStat < 0) Then
                        GoTo ERR_SCRITTURA
                    End If
                End If

            Else
                indice1 += 1
                If indice1 >= Val(CPU_Spec.WriteBlock) Then
                    indice1 += 1
                    NumeroBytesScritti -= 1
                    indice1 = 0
                End If
            End If

            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing: " & Val(CPU_Spec.WriteBlock) * BlockCount & " (" & Int(BlockCount / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = BlockCount
            My.Application.DoEvents()

        Loop

        ' The data region runs the same walk, but each block goes out with command &H5.
        NumeroBytesScritti = Int(CUInt("&H" & CPU_Spec.DMRangeHigh) + 1 - CUInt("&H" & CPU_Spec.DMRangeLow)) / Val(CPU_Spec.WriteBlock)
        If (NumeroBytesScritti * Val(CPU_Spec.WriteBlock) < (CUInt("&H" & CPU_Spec.DMRangeHigh) + 1 - CUInt("&H" & CPU_Spec.DMRangeLow))) Then
            NumeroBytesScritti += 1
            Form_Boot_18F.PROGBAR_Device.Maximum += 1
        End If

        For k = 0 To FileMemory.Count - 1
            If FileMemory(k).IndirizzoHEX = CPU_Spec.DMRangeLow Then
                Exit For
            End If
        Next

        incrementoindice2 = 0
        indice1 = 0

        Do While NumeroBytesScritti > 0
            If k = FileMemory.Count Then
                Exit Do
            End If

            If Not (FileMemory(k).IndirizzoHEX = "--") Then

                If incrementoindice2 = 0 Then
                    IndirizzoCancDec = CUInt("&H" & FileMemory(k).IndirizzoHEX) And Not CLng(Val(CPU_Spec.WriteBlock) - 1)
                Else
                    IndirizzoCancDec += Val(CPU_Spec.WriteBlock)
                End If

                Skip_WriteBlock_Request = True
                For Posizione As Double = 0 To Val(CPU_Spec.WriteBlock) - 1
                    'Riconoscimento quando il blocco e completo da scrivere, ovvero != "--"
                    If incrementoindice2 = 0 Then
                        MyBuffer(5 + Posizione) = CByte("&H" & FileMemory(k).DatoHEX)
                        Skip_WriteBlock_Request = False
                    Else
                        MyBuffer(5 + Posizione) = &HFF
                    End If
                    If Not (FileMemory(k + 1).IndirizzoHEX = "--") Then
                        IndirizzoDEC = CUInt("&H" + FileMemory(k + 1).IndirizzoHEX)
                        If IndirizzoDEC = IndirizzoCancDec + Posizione + 1 Then
                            incrementoindice2 = 0
                            k += 1
                        Else
                            incrementoindice2 += 1
                        End If
                    Else
                        incrementoindice2 += 1
                    End If
                Next

                BlockCount += 1
                NumeroBytesScritti -= 1
                ' The base is cut to 16 bits before sending, as in the data-memory reads and
                ' erases.
                IndirizzoCancDec = IndirizzoCancDec And &HFFFF&

                ' Write DATA BLOCK
                If Skip_WriteBlock_Request = False Then
                    MyBuffer(0) = &H5
                    ' The count is WriteBlock bytes here, unlike the count of 1 used for program
                    ' and user blocks.
                    MyBuffer(1) = Val(CPU_Spec.WriteBlock)
                    MyBuffer(2) = IndirizzoCancDec Mod 256
                    MyBuffer(3) = Int(IndirizzoCancDec / 256) Mod 256
                    MyBuffer(4) = Int(IndirizzoCancDec / 65536) Mod 256

                    RxBuffer = SendGetPacket(MyBuffer)
                    If (RetStat < 0) Then
                        GoTo ERR_SCRITTURA
                    End If
                End If

            Else
                indice1 += 1
                If indice1 >= Val(CPU_Spec.WriteBlock) Then
                    indice1 += 1
                    NumeroBytesScritti -= 1
                    indice1 = 0
                End If
            End If

            Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing: " & Val(CPU_Spec.WriteBlock) * BlockCount & " (" & Int(BlockCount / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = BlockCount
            My.Application.DoEvents()

        Loop

        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing: Done."
        WriteAll_CPU = 1
        Form_Boot_18F.PROGBAR_Device.Visible = False
        Exit Function

ERR_SCRITTURA:
        Form_Boot_18F.LB_DeviceStatus.Text = "CPU Writing: Error."
        Form_Boot_18F.PROGBAR_Device.Visible = False

    End Function

    ''' <summary>
    ''' Writes the whole external-memory image in I2CEE_WriteBlock chunks, jumping over empty
    ''' entries. Each chunk starts at the aligned block holding the next valid entry, takes every
    ''' file byte whose address matches its slot, and pads the rest with 0xFF. Chunks use command
    ''' &amp;H9 when the block size is 1 and &amp;HA otherwise, and every chunk sent holds at least
    ''' the entry it started from. Returns 1 when done, -1 on a negative RetStat.
    ''' </summary>
    Public Function WriteOver_I2CEE(ByRef FileMemory As IndirizzoHEX_DatoHEX()) As Short
        Dim MyBuffer(Val(I2CEE_WriteBlock) + 4) As Byte
        Dim RxBuffer() As Byte
        Dim IndirizzoDEC, IndirizzoCancDec, NumeroBytesScritti, k As UInteger
        WriteOver_I2CEE = -1

        Form_Boot_18F.PROGBAR_Device.Minimum = 0
        Form_Boot_18F.PROGBAR_Device.Maximum = CInt(Int(FileMemory.Count / Val(I2CEE_WriteBlock)))
        Form_Boot_18F.PROGBAR_Device.Value = Form_Boot_18F.PROGBAR_Device.Minimum
        Form_Boot_18F.PROGBAR_Device.Visible = True
        Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Writing..."
        Dim kk As UInteger = 0
        k = 0
        My.Application.DoEvents()

        ' Upper bound on chunks, rounded up: 1000 entries with a block of 64 give 15.625, which
        ' rounds to 16, and 16 × 64 covers 1000, so nothing is added.
        NumeroBytesScritti = Int(FileMemory.Count) / Val(I2CEE_WriteBlock)
        If (NumeroBytesScritti * Val(I2CEE_WriteBlock) < FileMemory.Count) Then
            NumeroBytesScritti += 1
            Form_Boot_18F.PROGBAR_Device.Maximum += 1
        End If

        Do While NumeroBytesScritti > 0

            If k = FileMemory.Count Then
                Exit Do
            End If
            Do While FileMemory(k).IndirizzoHEX = "--" Or FileMemory(k).IndirizzoHEX = "--"
                k += 1
                If k = FileMemory.Count Then
                    Exit Do
                End If
            Loop
            If k = FileMemory.Count Then
                Exit Do
            End If

            IndirizzoDEC = CUInt("&H" + FileMemory(k).IndirizzoHEX)
            ' Aligns to the write block, which requires I2CEE_WriteBlock to be a power of two. For
            ' example, address 100 with a block of 32 gives 96, so slots 96–99 are padding.
            IndirizzoCancDec = IndirizzoDEC And Not CLng(CDbl(I2CEE_WriteBlock) - 1)
            For j As Double = 0 To Val(I2CEE_WriteBlock) - 1
                If (IndirizzoCancDec + j < IndirizzoDEC) Then
                    MyBuffer(5 + j) = &HFF
                Else
                    If (Not (FileMemory(k).IndirizzoHEX = "--") And Not (FileMemory(k).IndirizzoHEX = "--")) Then
                        If (CUInt("&H" + FileMemory(k).IndirizzoHEX) = IndirizzoCancDec + j) Then
                            MyBuffer(5 + j) = CByte("&H" + FileMemory(k).DatoHEX)
                            k += 1 ' Vado avanti
                            If k = FileMemory.Count Then
                                Exit For
                            End If
                        Else
                            MyBuffer(5 + j) = &HFF
                        End If
                    Else
                        MyBuffer(5 + j) = &HFF
                    End If
                End If
            Next

            kk = kk + 1
            NumeroBytesScritti = NumeroBytesScritti - 1

            If Val(I2CEE_WriteBlock) = 1 Then
                MyBuffer(0) = &H9
            Else
                MyBuffer(0) = &HA
            End If

            MyBuffer(1) = CInt(Val(I2CEE_WriteBlock))
            MyBuffer(2) = IndirizzoCancDec Mod 256
            MyBuffer(3) = Int(IndirizzoCancDec / 256) Mod 256
            MyBuffer(4) = Int(IndirizzoCancDec / 65536) Mod 256

            RxBuffer = SendGetPacket(MyBuffer)

            If (RetStat < 0) Then
                GoTo ERR_SCRITTURA
            End If

            Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Writing: " & Val(I2CEE_WriteBlock) * kk & " (" & Int((kk) / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = kk
            My.Application.DoEvents()

        Loop

        Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Writing: Done."
        WriteOver_I2CEE = 1
        Form_Boot_18F.PROGBAR_Device.Visible = False
        Exit Function

ERR_SCRITTURA:
        Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Writing: Error."
        Form_Boot_18F.PROGBAR_Device.Visible = False

    End Function

    ''' <summary>
    ''' Writes the external-memory image with the same address walk as WriteAll_CPU. When indice2 =
    ''' 0, entry k is next; otherwise gaps are padded with 0xFF and the block base steps by
    ''' I2CEE_WriteBlock. A packet goes out on every pass of the loop, using command &amp;H9 for a
    ''' block size of 1 and &amp;HA otherwise. Returns 1 when the block count runs out, -1 on a
    ''' negative RetStat.
    ''' </summary>
    Public Function WriteAll_I2CEE(ByRef FileMemory As IndirizzoHEX_DatoHEX()) As Short
        Dim MyBuffer(Val(I2CEE_WriteBlock) + 4) As Byte
        Dim RxBuffer() As Byte
        Dim IndirizzoDEC, IndirizzoCancDec, NumeroBytesScritti, indice2, BlockCount, k As UInteger
        WriteAll_I2CEE = -1

        Form_Boot_18F.PROGBAR_Device.Minimum = 0
        Form_Boot_18F.PROGBAR_Device.Maximum = CInt(Int(FileMemory.Count / Val(I2CEE_WriteBlock)))
        Form_Boot_18F.PROGBAR_Device.Value = Form_Boot_18F.PROGBAR_Device.Minimum
        Form_Boot_18F.PROGBAR_Device.Visible = True
        Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Writing..."
        Dim kk As UInteger = 0
        k = 0
        My.Application.DoEvents()

        ' Block count rounded up as in WriteOver_I2CEE. Each block walked uses one, and so does
        ' every I2CEE_WriteBlock run of empty entries.
        NumeroBytesScritti = Int(FileMemory.Count) / Val(I2CEE_WriteBlock)
        If (NumeroBytesScritti * Val(I2CEE_WriteBlock) < FileMemory.Count) Then
            NumeroBytesScritti += 1
            Form_Boot_18F.PROGBAR_Device.Maximum += 1
        End If

        Do While NumeroBytesScritti > 0

            If Not (FileMemory(k).IndirizzoHEX = "--") Then
                If indice2 = 0 Then
                    IndirizzoCancDec = CUInt("&H" + FileMemory(k).IndirizzoHEX) And Not CLng(Val(I2CEE_WriteBlock) - 1)
                Else
                    IndirizzoCancDec += Val(I2CEE_WriteBlock)
                End If

                For j As Double = 0 To Val(I2CEE_WriteBlock) - 1 'Ciclo per ogni BYTE da inviare
                    If indice2 = 0 Then
                        MyBuffer(5 + j) = CByte("&H" + FileMemory(k).DatoHEX)
                    Else
                        MyBuffer(5 + j) = &HFF
                    End If
                    If Not (FileMemory(k + 1).IndirizzoHEX = "--") Then
                        IndirizzoDEC = CUInt("&H" + FileMemory(k + 1).IndirizzoHEX)
                        If IndirizzoDEC = IndirizzoCancDec + j + 1 Then
                            indice2 = 0
                            k += 1 ' Vado avanti
                        Else
                            indice2 += 1
                        End If
                    Else
                        indice2 += 1
                    End If
                Next
                kk += 1
                NumeroBytesScritti -= 1
            Else
                BlockCount += 1
                If BlockCount >= Val(I2CEE_WriteBlock) Then
                    BlockCount += 1
                    NumeroBytesScritti -= 1
                    BlockCount = 0
                End If
            End If

            If Val(I2CEE_WriteBlock) = 1 Then
                MyBuffer(0) = &H9
            Else
                MyBuffer(0) = &HA
            End If

            MyBuffer(1) = CInt(Val(I2CEE_WriteBlock))
            MyBuffer(2) = IndirizzoCancDec Mod 256
            MyBuffer(3) = Int(IndirizzoCancDec / 256) Mod 256
            MyBuffer(4) = Int(IndirizzoCancDec / 65536) Mod 256

            RxBuffer = SendGetPacket(MyBuffer)
            If (RetStat < 0) Then
                GoTo ERR_SCRITTURA
            End If

            Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Writing: " & Val(I2CEE_WriteBlock) * kk & " (" & Int((kk) / Form_Boot_18F.PROGBAR_Device.Maximum * 100) & "%)"
            Form_Boot_18F.PROGBAR_Device.Value = kk
            My.Application.DoEvents()

        Loop

        Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Writing: Done."
        WriteAll_I2CEE = 1
        Form_Boot_18F.PROGBAR_Device.Visible = False
        Exit Function

ERR_SCRITTURA:
        Form_Boot_18F.LB_DeviceStatus.Text = "Extended Memory Writing: Error."
        Form_Boot_18F.PROGBAR_Device.Visible = False

    End Function

    ''' <summary>
    ''' Reads the device back into CPU_DeviceMemory, sized like CPU_FileMemory, and compares it
    ''' entry by entry with CPU_FileMemory. Addresses are matched as strings, so the six-digit
    ''' Dec2Hex format must equal the file's. Returns 1 when every non-empty file entry matches. It
    ''' returns -1 if the read fails or at the first difference, which is shown as address: file
    ''' value - device value.
    ''' </summary>
    Public Function VerifyAll_CPU() As Short
        Dim i As UInteger
        Dim k As Integer
        VerifyAll_CPU = -1

        ReDim CPU_DeviceMemory(CPU_FileMemory.Count - 1)
        For k = 0 To CPU_DeviceMemory.Count - 1
            CPU_DeviceMemory(k).IndirizzoHEX = "--"
            CPU_DeviceMemory(k).DatoHEX = "--"
        Next

        If ReadAll_CPU(CPU_DeviceMemory) < 0 Then
            MsgBox("CPU reading impossible.", MsgBoxStyle.Exclamation)
            Exit Function
        End If

        Form_Boot_18F.LB_DeviceStatus.Text = "Checking CPU Memory..."

        i = 0
        For k = 0 To CPU_FileMemory.Count - 1
            If Not (CPU_FileMemory(k).IndirizzoHEX = "--") And Not (CPU_FileMemory(k).DatoHEX = "--") Then
                ' i only moves forward, so file entries must be in the same address order as the
                ' device read, which fills the program, user and data regions in turn.
                Do While Not (CPU_FileMemory(k).IndirizzoHEX = CPU_DeviceMemory(i).IndirizzoHEX)
                    i += 1
                Loop
                If Not (CPU_DeviceMemory(i).DatoHEX = CPU_FileMemory(k).DatoHEX) Then
                    MsgBox("CPU Memory is different: [" + CPU_FileMemory(k).IndirizzoHEX + ": " + CPU_FileMemory(k).DatoHEX + " - " + CPU_DeviceMemory(i).DatoHEX + "].", MsgBoxStyle.Exclamation)
                    Exit Function
                End If
            End If

        Next
        VerifyAll_CPU = 1

    End Function

    Public Function VerifyAll_I2CEE() As Short
        Dim i As UInteger
        Dim k As Integer
        VerifyAll_I2CEE = -1

        ReDim I2CEE_DeviceMemory(I2CEE_FileMemory.Count - 1)

        For k = 0 To I2CEE_DeviceMemory.Count - 1
            I2CEE_DeviceMemory(k).IndirizzoHEX = "--"
            I2CEE_DeviceMemory(k).DatoHEX = "--"
        Next

        If ReadAll_I2CEE(I2CEE_DeviceMemory) < 0 Then
            MsgBox("Extended memory reading impossible.", MsgBoxStyle.Exclamation)
            Exit Function
        End If

        Form_Boot_18F.LB_DeviceStatus.Text = "Checking Extended Memory..."
        ' Set as soon as the read succeeds, before any comparison is made.
        F_I2CEE_Verified = True

        i = 0
        For k = 0 To I2CEE_FileMemory.Count - 1
            If Not (I2CEE_FileMemory(k).IndirizzoHEX = "--") And Not (I2CEE_FileMemory(k).DatoHEX = "--") Then
                Do While Not (I2CEE_FileMemory(k).IndirizzoHEX = I2CEE_DeviceMemory(i).IndirizzoHEX)
                    i += 1
                Loop
                If Not (I2CEE_DeviceMemory(i).DatoHEX = I2CEE_FileMemory(k).DatoHEX) Then
                    MsgBox("Extended Memory is different: [" + I2CEE_FileMemory(k).IndirizzoHEX + ": " + I2CEE_FileMemory(k).DatoHEX + " - " + I2CEE_DeviceMemory(i).DatoHEX + "].", MsgBoxStyle.Exclamation)
                    Exit Function
                End If
            End If
        Next
        VerifyAll_I2CEE = 1
    End Function

    ''' <summary>
    ''' Keeps sending {&amp;H0, 0} while the bootloader still answers. Each test calls ReadVersion,
    ''' which sends the version query again, and the loop ends once that query gets neither a
    ''' two-byte answer nor a positive RetStat.
    ''' </summary>
    Public Sub ExitBoot()
        Dim MyBuffer(1) As Byte
        Do While Not (ReadVersion.BootVersion_Major = "") Or RetStat > 0
            MyBuffer(0) = &H0
            MyBuffer(1) = 0
            SendGetPacket(MyBuffer)
        Loop
    End Sub

    ''' <summary>
    ''' Sends CheckAndExit.exitcode with a zero count byte, framed by BuildTxPacket, without waiting
    ''' for or reading a reply.
    ''' </summary>
    Public Sub ExitBoot_2()
        Dim MyBuffer(1) As Byte
        MyBuffer(0) = CheckAndExit.exitcode
        MyBuffer(1) = 0
        Dim TxBuffer() As Byte = BuildTxPacket(MyBuffer)
        SerialWrite(TxBuffer)
    End Sub

#End Region

#Region "Gestione LowLevel Device"
    ''' <summary>
    ''' Frames PacketData, sends it, and returns the reply's data bytes once SerialRead has checked
    ''' the checksum and dropped as many leading bytes as PacketData has. On success RetStat is the
    ''' data length, which callers compare with the count they asked for. When the port is closed it
    ''' returns a one-element array and leaves RetStat as it was.
    ''' </summary>
    Public Function SendGetPacket(ByVal PacketData As Byte()) As Array
        Dim TXArray As Byte() = New Byte(0) {}  'vettore che trasmetteremo
        Dim RXArray As Byte() = New Byte(0) {}  'vettore che riceveremo
        Dim IndirizzoArray As Array = RXArray
        If _serialPort.IsOpen = False Then
            Return IndirizzoArray
        End If

        ' The baud rate is re-applied from Bitrate on every exchange.
        _serialPort.BaudRate = Val(Bitrate)
        TXArray = BuildTxPacket(PacketData) 'creiamo il pacchetto da trasmettere
        ' Framing adds at least four bytes (two STX, a checksum and ETX), so a frame no longer
        ' than the input means nothing was built.
        If TXArray.Length <= PacketData.Length Then Return IndirizzoArray
        SerialWrite(TXArray) 'trasmettiamo il pacchetto
        RXArray = SerialRead(PacketData)
        ' Only a negative RetStat stops here; any other result is replaced by the length of the
        ' returned array.
        If RetStat < 0 Then Return IndirizzoArray
        IndirizzoArray = RXArray
        RetStat = RXArray.Length
        Return IndirizzoArray
    End Function

    ''' <summary>
    ''' Builds the wire frame: STX, STX, the payload plus a checksum byte, then ETX, with DLE placed
    ''' before any payload or checksum byte equal to STX, ETX or DLE. The checksum makes the payload
    ''' sum to zero modulo 256. For {&amp;H0, &amp;H2} it is 254 (&amp;HFE), which gives exactly the
    ''' frame Command_To_test_device holds in Connetti_Device.
    ''' </summary>
    Public Function BuildTxPacket(ByVal PacketData As Byte()) As Array
        Dim TXDataBuffer As Byte() = New Byte() {}
        Dim MyPayloadArray() As Object
        ' The length is stored in a Byte, so PacketData must be at most 255 bytes long.
        Dim LenByte As Byte = CByte(PacketData.Length)
        ReDim TXDataBuffer(LenByte)
        Dim ii, jj As Byte
        Dim Temp As Short = 0
        BuildTxPacket = PacketData
        For ii = 0 To LenByte - 1
            TXDataBuffer(ii) = PacketData(ii)
            Temp += TXDataBuffer(ii)
            Temp = Temp Mod 256
        Next
        ' After the loop ii equals LenByte, the extra slot kept for the checksum.
        TXDataBuffer(ii) = CByte((256 - Temp) Mod 256)
        ReDim MyPayloadArray(2 * LenByte)
        jj = 0

        'Controllo se i bytes di PacketData (escluso il byte di checksum, gia' compreso per definizione in TXDataBuffer) 
        'sono dei caratteri di controllo. In questo caso vanno "shiftati" in avanti di un byte AGGIUNTIVO (quindi non ancora
        'presente in PayloadAray) per poter inserire il carattere di controllo <DLE>
        For ii = 0 To LenByte
            ' Escape example: a payload byte &H04 (ETX) goes out as &H05 &H04, and SerialRead
            ' drops the &H05 and keeps &H04 as data.
            If (TXDataBuffer(ii) = STX Or TXDataBuffer(ii) = ETX Or TXDataBuffer(ii) = DLE) Then
                MyPayloadArray(jj) = CByte(&H5) 'byte DLE
                jj += 1
            End If
            MyPayloadArray(jj) = TXDataBuffer(ii)
            jj += 1
        Next
        ' jj is the escaped payload length; three more slots hold the two STX bytes and the
        ' closing ETX.
        ReDim TXDataBuffer(jj + 2)

        TXDataBuffer(0) = STX
        TXDataBuffer(1) = STX
        For ii = 0 To jj - 1
            TXDataBuffer(ii + 2) = MyPayloadArray(ii)
        Next
        TXDataBuffer(ii + 2) = ETX

        BuildTxPacket = TXDataBuffer
    End Function

    ''' <summary>
    ''' Sets up contact with the bootloader. If the port is open it first tries ReadVersion and,
    ''' when CheckAndExit.testcode is set, ReadVersion_2. An answer to ReadVersion_2 triggers
    ''' ExitBoot_2 and the handshake below; an answer to the plain query alone returns 1 at once.
    ''' The handshake (METODO_2) sends single STX bytes until six STX in a row come back, then sends
    ''' the framed version query and tries ReadVersion again. Returns 1 on a version answer, -1 when
    ''' the connection request is withdrawn or the port closes.
    ''' </summary>
    Public Function Connetti_Device() As Short
        Dim MyBoot_Version_NEW_Cmd, MyBoot_Version_Cmd As BootVersion
        Connetti_Device = -1
        Dim InBuff As Byte
        ' Holds the same bytes BuildTxPacket produces for the version query {&H0, &H2}: STX, STX,
        ' 00, 02, checksum FE, ETX.
        Dim Command_To_test_device(5) As Byte
        Command_To_test_device(0) = STX
        Command_To_test_device(1) = STX
        Command_To_test_device(2) = &H0
        Command_To_test_device(3) = &H2
        Command_To_test_device(4) = &HFE
        Command_To_test_device(5) = ETX
        Dim myPacketcounter As Byte = &H0

        If _serialPort.IsOpen Then
            MyBoot_Version_Cmd = ReadVersion()
            If Not (CheckAndExit.testcode Is Nothing) Then
                MyBoot_Version_NEW_Cmd = ReadVersion_2()
            End If
        End If
        ' An answer to the testcode probe comes first: the device is told to exit, stale input is
        ' dropped, and the handshake starts even if the plain query also answered.
        If Not (MyBoot_Version_NEW_Cmd.BootVersion_Major = "") And Not (MyBoot_Version_NEW_Cmd.BootVersion_Minor = "") Then
            ExitBoot_2()
            _serialPort.DiscardInBuffer()
        Else
            If Not (MyBoot_Version_Cmd.BootVersion_Major = "") And Not (MyBoot_Version_Cmd.BootVersion_Minor = "") Then
                Connetti_Device = 1
                Exit Function
            End If
        End If
        ' Control jumps to METODO_1, which enters METODO_2 while the port is open.
        GoTo METODO_1

METODO_2:
        Do While True
            Form_Boot_18F.TSSB_Led_TX.BackColor = Color.Yellow
            Form_Boot_18F.TSSB_Led_RX.BackColor = Color.DarkGreen
            My.Application.DoEvents()
            If _serialPort.IsOpen Then
                ' Only the first byte, a single STX, goes out per pass; the LED colours and
                ' DoEvents let the UI show activity and act on user input meanwhile.
                _serialPort.Write(Command_To_test_device, 0, 1)
            Else
                Exit Do
            End If
            Thread.Sleep(1)
            Form_Boot_18F.TSSB_Led_TX.BackColor = Color.Olive
            My.Application.DoEvents()
            Thread.Sleep(1)
            If _serialPort.IsOpen Then
                If _serialPort.BytesToRead > 0 Then
                    Form_Boot_18F.TSSB_Led_ERR.BackColor = Color.DarkRed
                    Form_Boot_18F.TSSB_Led_RX.BackColor = Color.GreenYellow
                    My.Application.DoEvents()
                    InBuff = _serialPort.ReadByte
                    ' Counts STX bytes received in a row; any other byte resets the count, and the
                    ' sixth in a row ends the wait.
                    If InBuff = STX Then
                        myPacketcounter += 1
                    Else
                        myPacketcounter = 0
                    End If
                    If myPacketcounter > 5 Then
                        Form_Boot_18F.TSSB_Led_TX.BackColor = Color.Yellow
                        Form_Boot_18F.TSSB_Led_RX.BackColor = Color.DarkGreen
                        ' Sends the full version-query frame, then reads and discards its reply;
                        ' ReadVersion below asks again.
                        _serialPort.Write(Command_To_test_device, 0, 6)
                        Dim CMD_To_Exit(1) As Byte
                        CMD_To_Exit(0) = 0
                        CMD_To_Exit(1) = 2
                        Dim RxBuffer() As Byte = SerialRead(CMD_To_Exit)
                        Exit Do
                    End If
                End If
            Else
                Exit Do
            End If
        Loop

        ' F_Richiesta_Connessione is the request flag the UI can clear during DoEvents; when it is
        ' False the attempt ends with -1.
        If F_Richiesta_Connessione = False Then
            Form_Boot_18F.TSSB_Led_ERR.BackColor = Color.DarkRed
            Form_Boot_18F.TSSB_Led_TX.BackColor = Color.Olive
            Form_Boot_18F.TSSB_Led_RX.BackColor = Color.DarkGreen
            My.Application.DoEvents()
            Exit Function
        End If

        If _serialPort.IsOpen Then MyBoot_Version_Cmd = ReadVersion()
        If Not (MyBoot_Version_Cmd.BootVersion_Major = "") And Not (MyBoot_Version_Cmd.BootVersion_Minor = "") Then
            Connetti_Device = 1
            Exit Function
        End If
' While the port stays open, a failed version read sends control back to the handshake. The cycle
' repeats until a version answer, a cleared request flag or a closed port.
METODO_1:
        If _serialPort.IsOpen Then GoTo METODO_2
        ' With the port closed, the request flag is cleared and the LEDs are reset.
        If Not _serialPort.IsOpen Then
            F_Richiesta_Connessione = False
            Form_Boot_18F.TSSB_Led_ERR.BackColor = Color.DarkRed
            Form_Boot_18F.TSSB_Led_TX.BackColor = Color.Olive
            Form_Boot_18F.TSSB_Led_RX.BackColor = Color.DarkGreen
            My.Application.DoEvents()
        Else

        End If
    End Function

    ''' <summary>
    ''' Empties both buffers before writing, so bytes left over from an earlier exchange cannot be
    ''' taken for this reply.
    ''' </summary>
    Public Sub SerialWrite(ByVal tx As Byte())
        _serialPort.BaudRate = Val(Bitrate)
        _serialPort.DiscardInBuffer()
        _serialPort.DiscardOutBuffer()
        _serialPort.Write(tx, 0, tx.Length)

        Form_Boot_18F.TSSB_Led_TX.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Collects one reply frame from the port and decodes it. RetStat starts at -2 and rises by one
    ''' for each unescaped STX and for the closing ETX, so a full frame STX STX … ETX leaves it at
    ''' 1; anything below 1 is treated as failure. Reading gives up after 0.5 s without a new byte
    ''' or when the port closes.
    ''' </summary>
    Public Function SerialRead(ByVal CMD_Array As Byte()) As Array
        Dim numbytes, tempIndex, indice As Byte
        Dim tempArray As Byte()
        Dim IndexByte As Byte
        Dim TempVar As Short
        Dim TextFromSerialPort(0) As Byte
        Dim Frame_Con_Errore As Boolean
        RetStat = -2
        Dim IndirizzoArray As Array = TextFromSerialPort
        ' The receive buffer holds 256 bytes. IndirizzoArray still refers to the one-element array
        ' made above, and that array is the result whenever decoding does not succeed.
        ReDim TextFromSerialPort(255)
        Form_Boot_18F.TSSB_Led_RX.BackColor = Color.DarkGreen
        My.Application.DoEvents()
        numbytes = 0
        Dim tt As Double
        tt = DateAndTime.Timer
        Do While True
            My.Application.DoEvents()

            ' The 0.5 s window restarts on every byte received, so a slow but continuous reply is
            ' not cut off.
            If (_serialPort.IsOpen = False) Or (tt + 0.5 < DateAndTime.Timer) Then
                Exit Do
            End If

            If _serialPort.BytesToRead > 0 Then
                tt = DateAndTime.Timer
                Form_Boot_18F.TSSB_Led_TX.BackColor = Color.Olive
                Form_Boot_18F.TSSB_Led_RX.BackColor = Color.GreenYellow
                IndexByte = _serialPort.ReadByte
                tt = DateAndTime.Timer
                If (_serialPort.IsOpen = False) Then
                    Exit Do
                End If
                Select Case IndexByte
                    ' A DLE that arrives while an escape is armed is stored as data; otherwise it
                    ' arms the escape for the next byte.
                    Case 5
                        If Frame_Con_Errore = True Then
                            TextFromSerialPort(numbytes) = IndexByte
                            numbytes = numbytes + 1
                            Frame_Con_Errore = False
                        Else
                            Frame_Con_Errore = True
                        End If
                    ' An unescaped STX is a frame marker: it is counted in RetStat and not stored.
                    Case 15
                        If Frame_Con_Errore = True Then
                            TextFromSerialPort(numbytes) = IndexByte
                            numbytes = numbytes + 1
                            Frame_Con_Errore = False
                        Else
                            RetStat = RetStat + 1
                        End If
                    ' An ETX is stored as data if escaped; otherwise it is counted and ends
                    ' reading at once.
                    Case 4
                        If Frame_Con_Errore = True Then
                            TextFromSerialPort(numbytes) = IndexByte
                            numbytes = numbytes + 1
                            Frame_Con_Errore = False
                        Else
                            RetStat = RetStat + 1
                            GoTo LOOPPAPPA
                        End If

                    Case Else
                        TextFromSerialPort(numbytes) = IndexByte
                        numbytes = numbytes + 1
                End Select

                tt = DateAndTime.Timer
            End If

        Loop
LOOPPAPPA:
        If RetStat < 1 Then
            Form_Boot_18F.TSSB_Led_ERR.BackColor = Color.Red
            Form_Boot_18F.TSSB_Led_TX.BackColor = Color.Olive
            Form_Boot_18F.TSSB_Led_RX.BackColor = Color.DarkGreen
            My.Application.DoEvents()
            ReDim TextFromSerialPort(0)
            IndirizzoArray = TextFromSerialPort
        Else
            TempVar = 0
            ' The reply is laid out as CMD_Array.Length leading bytes, then the data, then one
            ' checksum byte, all summing to zero modulo 256. For ReadVersion's {0, 2}, a 5-byte
            ' reply gives 5 - 2 - 1 = 2 data bytes.
            If numbytes > (CMD_Array.Length - 1) Then
                Try
                    ' An upper bound of numbytes - CMD_Array.Length - 2 gives numbytes -
                    ' CMD_Array.Length - 1 elements: the data without the leading bytes and the
                    ' checksum.
                    ReDim tempArray(numbytes - 1 - CMD_Array.Length - 1)
                    ' The leading bytes count toward the checksum but are not returned; after this
                    ' loop indice points at the first data byte.
                    For indice = 0 To CMD_Array.Length - 1
                        TempVar += TextFromSerialPort(indice)
                        TempVar = TempVar Mod 256
                    Next
                    For tempIndex = 0 To tempArray.Length - 1
                        tempArray(tempIndex) = TextFromSerialPort(tempIndex + indice)
                        TempVar += TextFromSerialPort(tempIndex + indice)
                        TempVar = TempVar Mod 256
                    Next

                    ' On a checksum mismatch the one-element array is returned and RetStat keeps
                    ' its frame-count value.
                    If TextFromSerialPort(tempIndex + indice) = (256 - TempVar) Mod 256 Then
                        IndirizzoArray = tempArray
                        RetStat = tempArray.Length
                    End If
                Catch ex As Exception
                End Try
            Else
                ' Replies no longer than the leading part are read as one data byte followed by
                ' its checksum.
                ReDim tempArray(0)
                tempArray(0) = TextFromSerialPort(0)
                TempVar += TextFromSerialPort(0)

                TempVar = TempVar Mod 256
                If TextFromSerialPort(1) = (256 - TempVar) Mod 256 Then
                    IndirizzoArray = tempArray
                    RetStat = tempArray.Length
                End If
            End If
            Form_Boot_18F.TSSB_Led_ERR.BackColor = Color.DarkRed
            ' TimerLedOff_Rx is started after every complete frame, whether or not the checksum
            ' matched.
            Form_Boot_18F.TimerLedOff_Rx.Start()
        End If
        Return IndirizzoArray
    End Function
#End Region

End Module
