Imports System.Text

Namespace Boot

''' <summary>
''' A firmware package for BOOT_18F as the maker's tools would give it, built for the tests: a
''' small PIC18F26K22 application (4 KB of program memory, 256 bytes of data EEPROM, ID words and
''' a 256-byte I2C EEPROM) with its identity block at 000F00, and its Intel HEX images.
''' </summary>
Public Module BootPackage

    ''' <summary>
    ''' 11250 is 2BF2, stored low byte first as F2 2B at 000F02 and 000F04, and at bytes 0 and 1 of
    ''' the I2C image.
    ''' </summary>
    Public Const ProductID As Integer = 11250

    ''' <summary>The CPU image of the application: program bytes filled from the version, identity block, EEPROM, ID words.</summary>
    Public Function CpuImage(version As Byte) As SortedDictionary(Of Integer, Byte)
        ' A SortedDictionary hands IntelHex its addresses in ascending order, which its grouping
        ' of runs into records relies on.
        Dim image As New SortedDictionary(Of Integer, Byte)
        For a = 0 To &H3FF
            ' Each of the 1024 program bytes depends on the version, so images of two versions
            ' differ in every byte; with version 1, address 2 holds 2 * 7 + 1 = 15.
            image(a) = CByte((a * 7 + version) And &HFF)
        Next
        Put(image, &HF00, &HA2, &H2)                                    ' ApplicationDeviceID 674
        Put(image, &HF02, ProductID And &HFF, ProductID >> 8)          ' NativeProductID
        Put(image, &HF04, ProductID And &HFF, ProductID >> 8)          ' CurrentProductID
        Put(image, &HF06, 1, 0)                                         ' ManufID
        Put(image, &HF08, 1, version, 2, 15, 6, 24)                     ' Model, Version, Revision, day, month, year
        Put(image, &HF0E, 1, 0)                                         ' I2CEESize 256 (big-endian)
        ' These are the page size 16 at F10 and the BOOT version 2.0 at F11 and F12, the addresses
        ' Package's vectors name.
        Put(image, &HF10, 16, 2, 0)                                     ' I2CEEWRPageSize, BOOT 2.00
        For a = 0 To &HFF
            ' 256 bytes fill F00000 to F000FF, exactly the DMRange that Package declares.
            image(&HF00000 + a) = CByte((a + version) And &HFF)  ' data EEPROM
        Next
        ' 39 30 is 3039, that is 12345, read little-endian; the eight bytes end at 200007, the top
        ' of UMRange.
        Put(image, &H200000, &H39, &H30, 0, 0, 0, 0, 0, 0)              ' ID words: serial number 12345
        Return image
    End Function

    ''' <summary>
    ''' This writes the bytes at consecutive addresses and overwrites whatever was there. Each value
    ''' must be within 0 to 255, or CByte throws an OverflowException.
    ''' </summary>
    Private Sub Put(image As SortedDictionary(Of Integer, Byte), address As Integer, ParamArray bytes As Integer())
        For i = 0 To bytes.Length - 1
            image(address + i) = CByte(bytes(i))
        Next
    End Sub

    Public Function I2CImage(version As Byte) As SortedDictionary(Of Integer, Byte)
        Dim image As New SortedDictionary(Of Integer, Byte)
        For a = 0 To &HFF
            image(a) = CByte((255 - a + version) And &HFF)
        Next
        image(0) = ProductID And &HFF : image(1) = ProductID >> 8
        ' Bytes 0 to 5 are the block that the I2CEEVECTORS in Package read: the product ID at 0
        ' and 1, then the model, version, EE version and EE revision.
        image(2) = 1 : image(3) = version : image(4) = 1 : image(5) = 0
        Return image
    End Function

    ''' <summary>Intel HEX of an image: 16-byte data records, 04 records for the upper address, end record.</summary>
    Public Function IntelHex(image As SortedDictionary(Of Integer, Byte)) As String
        Dim out As New StringBuilder
        ' A record is its byte count, the offset high byte then low byte, its type and its data,
        ' followed by the two's complement of their sum.
        Dim record = Sub(kind As Integer, offset As Integer, data As Byte())
                         Dim bytes = {CByte(data.Length), CByte(offset >> 8), CByte(offset And &HFF), CByte(kind)}.Concat(data).ToArray()
                         Dim sum = bytes.Sum(Function(b) CInt(b))
                         ' The outer Mod turns a sum that is a multiple of 256 into 00 instead of
                         ' 100. For example the end record 00 00 00 01 sums to 1 and gets FF, and
                         ' the 04 record for upper 0 sums to 6 and gets FA.
                         out.Append(":" & String.Concat(bytes.Select(Function(b) b.ToString("X2"))) & ((256 - sum Mod 256) Mod 256).ToString("X2") & vbCrLf)
                     End Sub
        ' Starting at -1 means the first address always emits a 04 record, even when its upper
        ' half is 0.
        Dim upper = -1
        Dim addresses = image.Keys.ToList()
        Dim i = 0
        While i < addresses.Count
            Dim start = addresses(i)
            ' The top 16 bits go into a 04 record whenever they change; for example F00000 gives
            ' F0, written as 00 F0, and 200000 gives 0020.
            If start >> 16 <> upper Then
                upper = start >> 16
                record(4, 0, {CByte(upper >> 8), CByte(upper And &HFF)})
            End If
            Dim run As New List(Of Byte)
            ' A run ends at a gap, at 16 bytes, or where the upper half changes. The contiguous
            ' bytes F00 to F12 therefore give a record of 16 bytes and one of 3, and the program
            ' bytes 0 to 3FF give 64 full records.
            While i < addresses.Count AndAlso addresses(i) = start + run.Count AndAlso run.Count < 16 AndAlso addresses(i) >> 16 = upper
                run.Add(image(addresses(i)))
                i += 1
            End While
            ' The record carries only the low 16 bits of the address; the last 04 record supplies
            ' the rest.
            record(0, start And &HFFFF, run.ToArray())
        End While
        out.Append(":00000001FF" & vbCrLf)
        Return out.ToString()
    End Function

    ''' <summary>The package XML around two HEX images.</summary>
    Public Function Package(cpuHex As String, i2cHex As String, port As String, Optional packVersion As String = "01") As String
        ' The Boolean is interpolated as True or False, giving LittleEndian="False" only for
        ' I2CEESize, whose two bytes CpuImage stores high byte first.
        Dim vector = Function(name As String, address As String, length As Integer, little As Boolean) $"    <{name} Address=""{address}"" Length=""{length}"" LittleEndian=""{little}"" />"
        ' The address ranges and vectors here match what CpuImage and I2CImage put where. PMRange
        ' covers both the program bytes and the identity block at 000F00, and BootAdrRange covers
        ' the program bytes 000000 to 0003FF.
        Return String.Join(vbCrLf, {
            "<?xml version=""1.0"" encoding=""utf-8""?>",
            "<BOOTPacket_01>",
            $"  <XMLCONTENTS><PackVersion>{packVersion}</PackVersion><PackDescription>BY11250 application (test package)</PackDescription></XMLCONTENTS>",
            "  <BOOTSPEC><BOOTVersion_Major>2</BOOTVersion_Major><BOOTVersion_Minor>0</BOOTVersion_Minor><BootAdrRangeLow>000000</BootAdrRangeLow><BootAdrRangeHigh>0003FF</BootAdrRangeHigh></BOOTSPEC>",
            $"  <COMMUNICATION><PortName>{port}</PortName><BitRate>115200</BitRate><COMTimeout>500</COMTimeout></COMMUNICATION>",
            "  <DEVICEDATA><CpuName>PIC18F26K22</CpuName><PinCount>28</PinCount><WriteBlock>64</WriteBlock><ReadBlock>64</ReadBlock><EraseBlock>64</EraseBlock><MaxPacketSize>64</MaxPacketSize>" &
            "<PMRangeLow>000000</PMRangeLow><PMRangeHigh>000FFF</PMRangeHigh><DMRangeLow>F00000</DMRangeLow><DMRangeHigh>F000FF</DMRangeHigh>" &
            "<UMRangeLow>200000</UMRangeLow><UMRangeHigh>200007</UMRangeHigh><CFRangeLow>300000</CFRangeLow><CFRangeHigh>30000D</CFRangeHigh></DEVICEDATA>",
            "  <BOOTVECTORS>",
            vector("TrueDeviceID", "3FFFFE", 2, True), vector("ApplicationDeviceID", "000F00", 2, True),
            vector("NativeProductID", "000F02", 2, True), vector("CurrentProductID", "000F04", 2, True),
            vector("SerialNumber", "200000", 4, True), vector("ManufID", "000F06", 2, True),
            vector("Model", "000F08", 1, True), vector("Version", "000F09", 1, True), vector("Revision", "000F0A", 1, True),
            vector("DayOfBuild", "000F0B", 1, True), vector("MonthOfBuild", "000F0C", 1, True), vector("YearOfBuild", "000F0D", 1, True),
            vector("I2CEESize", "000F0E", 2, False), vector("I2CEEWRPageSize", "000F10", 1, True),
            vector("BOOTVersion_Major", "000F11", 1, True), vector("BOOTVersion_Minor", "000F12", 1, True),
            "  </BOOTVECTORS>",
            "  <I2CEEVECTORS>",
            vector("RefProductID", "000000", 2, True), vector("RefModel", "000002", 1, True), vector("RefVersion", "000003", 1, True),
            vector("EEVersion", "000004", 1, True), vector("EERevision", "000005", 1, True),
            "  </I2CEEVECTORS>",
            $"  <HEXFILES><CPUHEX>{cpuHex}</CPUHEX><I2CHEX>{i2cHex}</I2CHEX></HEXFILES>",
            "  <EXTRACONTENTS></EXTRACONTENTS>",
            "</BOOTPacket_01>"})
    End Function

End Module

End Namespace
