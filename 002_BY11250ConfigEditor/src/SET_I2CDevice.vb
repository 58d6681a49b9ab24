''' <summary>
''' Builds fixed descriptions of supported I2C parts (EEPROMs, an FRAM and a clock) as eight
''' name/value string pairs. Each module owns one public array and one Set_ function. Calling the
''' function with a known part name, matched without regard to case, refills that module's array and
''' returns True; an unknown name returns False. The arrays are shared module state, so readers
''' should use one only after its Set_ call, and each later call replaces the earlier contents.
''' </summary>
Module List_I2CEEprom
    ''' <summary>
    ''' Holds the description from the latest Set_I2CEEprom call, in the fixed order Name, PinCount,
    ''' WriteBufferLen, ReadBlock, MaxPacketSize, FullRangeLow, FullRangeHigh, InternalNumPages.
    ''' </summary>
    Public I2CEEprom_Type() As Key_Value
    Public Structure Key_Value
        Public Key As String
        Public Value As String
    End Structure
    Public Function Set_I2CEEprom(ByVal I2CEEpromName As String) As Boolean
        ' ReDim without Preserve discards the previous description, so after an unknown name the
        ' array holds eight entries whose Key and Value are Nothing. Bound 7 gives exactly the
        ' eight slots filled below; adding a key requires raising it, or the ninth write throws
        ' IndexOutOfRangeException.
        ReDim I2CEEprom_Type(7)
        Dim counter As Short = 0
        Dim chk As Boolean = False
        ' Both sides are upper-cased, so "24xx1025" also matches.
        If UCase(I2CEEpromName) = UCase("24XX1025") Then
            I2CEEprom_Type(counter).Key = "Name"
            I2CEEprom_Type(counter).Value = "24XX1025"
            counter += 1
            I2CEEprom_Type(counter).Key = "PinCount"
            I2CEEprom_Type(counter).Value = "8"
            counter += 1
            I2CEEprom_Type(counter).Key = "WriteBufferLen"
            I2CEEprom_Type(counter).Value = "128"
            counter += 1
            I2CEEprom_Type(counter).Key = "ReadBlock"
            I2CEEprom_Type(counter).Value = "1"
            counter += 1
            I2CEEprom_Type(counter).Key = "MaxPacketSize"
            I2CEEprom_Type(counter).Value = "128"
            counter += 1
            I2CEEprom_Type(counter).Key = "FullRangeLow"
            I2CEEprom_Type(counter).Value = "000000"
            counter += 1
            ' Range bounds are six-digit hexadecimal strings: 000000 to 01FFFF spans 131072
            ' addresses, against 32768 for the 24XX256 entry below.
            I2CEEprom_Type(counter).Key = "FullRangeHigh"
            I2CEEprom_Type(counter).Value = "01FFFF"
            counter += 1
            I2CEEprom_Type(counter).Key = "InternalNumPages"
            I2CEEprom_Type(counter).Value = "2"
            counter += 1
            chk = True

        ElseIf UCase(I2CEEpromName) = UCase("24XX256") Then
            I2CEEprom_Type(counter).Key = "Name"
            I2CEEprom_Type(counter).Value = "24XX256"
            counter += 1
            I2CEEprom_Type(counter).Key = "PinCount"
            I2CEEprom_Type(counter).Value = "8"
            counter += 1
            I2CEEprom_Type(counter).Key = "WriteBufferLen"
            I2CEEprom_Type(counter).Value = "64"
            counter += 1
            I2CEEprom_Type(counter).Key = "ReadBlock"
            I2CEEprom_Type(counter).Value = "1"
            counter += 1
            I2CEEprom_Type(counter).Key = "MaxPacketSize"
            I2CEEprom_Type(counter).Value = "128"
            counter += 1
            I2CEEprom_Type(counter).Key = "FullRangeLow"
            I2CEEprom_Type(counter).Value = "000000"
            counter += 1
            I2CEEprom_Type(counter).Key = "FullRangeHigh"
            I2CEEprom_Type(counter).Value = "007FFF"
            counter += 1
            I2CEEprom_Type(counter).Key = "InternalNumPages"
            I2CEEprom_Type(counter).Value = "1"
            counter += 1
            chk = True

        End If
        ' Only a matched name sets chk; counter ends at 8 but is not returned.
        Return chk
    End Function
End Module
Module List_I2CFRAM
    Public I2CFram_Type() As Key_Value
    Public Structure Key_Value
        Public Key As String
        Public Value As String
    End Structure
    Public Function Set_I2CFram(ByVal I2CFramName As String) As Boolean
        ' Same reset as in Set_I2CEEprom, so an unrecognised name leaves eight empty entries here.
        ReDim I2CFram_Type(7)
        Dim counter As Short = 0
        Dim chk As Boolean = False
        ' FM24C04B is the only accepted name; the empty Else leaves chk False.
        If UCase(I2CFramName) = UCase("FM24C04B") Then
            I2CFram_Type(counter).Key = "Name"
            I2CFram_Type(counter).Value = "FM24C04B"
            counter += 1
            I2CFram_Type(counter).Key = "PinCount"
            I2CFram_Type(counter).Value = "8"
            counter += 1
            I2CFram_Type(counter).Key = "WriteBufferLen"
            I2CFram_Type(counter).Value = "1"
            counter += 1
            I2CFram_Type(counter).Key = "ReadBlock"
            I2CFram_Type(counter).Value = "1"
            counter += 1
            I2CFram_Type(counter).Key = "MaxPacketSize"
            I2CFram_Type(counter).Value = "128"
            counter += 1
            I2CFram_Type(counter).Key = "FullRangeLow"
            I2CFram_Type(counter).Value = "000000"
            counter += 1
            I2CFram_Type(counter).Key = "FullRangeHigh"
            I2CFram_Type(counter).Value = "0001FF"
            counter += 1
            I2CFram_Type(counter).Key = "InternalNumPages"
            I2CFram_Type(counter).Value = "2"
            counter += 1
            chk = True

        Else

        End If
        Return chk
    End Function
End Module
Module List_I2CCLOCK
    Public I2CClock_Type() As Key_Value
    ''' <summary>
    ''' Each module declares its own Key_Value, so I2CClock_Type is a different type from the other
    ''' two arrays even though the fields match.
    ''' </summary>
    Public Structure Key_Value
        Public Key As String
        Public Value As String
    End Structure
    Public Function Set_I2CClock(ByVal I2CClockName As String) As Boolean
        ReDim I2CClock_Type(7)
        Dim counter As Short = 0
        Dim chk As Boolean = False
        If UCase(I2CClockName) = UCase("MCP7940N") Then
            I2CClock_Type(counter).Key = "Name"
            I2CClock_Type(counter).Value = "MCP7940N"
            counter += 1
            I2CClock_Type(counter).Key = "PinCount"
            I2CClock_Type(counter).Value = "8"
            counter += 1
            I2CClock_Type(counter).Key = "WriteBufferLen"
            I2CClock_Type(counter).Value = "1"
            counter += 1
            I2CClock_Type(counter).Key = "ReadBlock"
            I2CClock_Type(counter).Value = "1"
            counter += 1
            I2CClock_Type(counter).Key = "MaxPacketSize"
            ' Matches FullRangeHigh below: 00005F read as hex is 95, so addresses 0 to 95 give 96
            ' locations.
            I2CClock_Type(counter).Value = "96"
            counter += 1
            I2CClock_Type(counter).Key = "FullRangeLow"
            I2CClock_Type(counter).Value = "000000"
            counter += 1
            I2CClock_Type(counter).Key = "FullRangeHigh"
            I2CClock_Type(counter).Value = "00005F"
            counter += 1
            I2CClock_Type(counter).Key = "InternalNumPages"
            I2CClock_Type(counter).Value = "1"
            counter += 1
            chk = True

        Else

        End If
        ' Returns False for every name except MCP7940N, and the array is still reset in that case.
        Return chk
    End Function
End Module
