''' <summary>
''' Turns a short text code into a table of fourteen named settings for one chip: its name, its pin
''' count, its block and packet sizes, and the low and high ends of four hexadecimal address ranges.
''' Set_CPU reallocates the shared CPU_Type array on every call and fills it from one of sixteen
''' hard-coded branches, chosen by exact string match. Callers must call Set_CPU before reading
''' CPU_Type and must check its Boolean result, because an unknown code still replaces the table
''' with empty entries. Every branch writes the keys in one fixed order, so a setting can be read by
''' its index as well as by matching Key.
''' </summary>
Module List_CPU

    ''' <summary>
    ''' Key_Value pairs one setting name with its text value. Both fields are strings, so sizes and
    ''' addresses are stored as text and must be parsed by whoever reads them.
    ''' </summary>
    Public Structure Key_Value '#####  Key_Value type cpu options
        ''' <summary>
        ''' Key holds the setting name. Every recognised code writes the same fourteen names.
        ''' </summary>
        Dim Key As String
        ''' <summary>
        ''' Value takes one of three text forms depending on the key: the chip name at index 0,
        ''' decimal counts at indices 1 to 5, and six-digit hexadecimal addresses with no prefix at
        ''' indices 6 to 13. Nothing here converts them. A reader that parsed index 6, "000800", as
        ''' decimal would get 800 instead of 2048.
        ''' </summary>
        Dim Value As String
    End Structure

    ''' <summary>
    ''' CPU_Type is public and module-wide, so every caller sees the table from the most recent
    ''' Set_CPU call. It is Nothing until Set_CPU has run once.
    ''' </summary>
    Public CPU_Type() As Key_Value '#####  Key_Value type array of cpu options

    ''' <summary>
    ''' Set_CPU rebuilds CPU_Type for the given code and returns True only when the code matches one
    ''' of the branches below. Matching is exact text equality, so "0138" or " 138" are not
    ''' recognised. A Nothing code compares like an empty string and returns False.
    ''' </summary>
    Public Function Set_CPU(CPUCode As String) As Boolean

        ' Stays False unless a branch sets it; this is the return value.
        Dim CPUOption As Boolean
        ' Short is ample here: the counter never goes above 14.
        Dim Index_Counter As Short

        ' Starts at 0 and is advanced before each entry after the first, so each branch writes
        ' indices 0 to 13.
        Index_Counter = 0 '#####  index Counter
        ' A Boolean local already starts as False. This assignment makes that starting value
        ' explicit, so a code that reaches the empty Else returns False.
        CPUOption = False
        ' ReDim without Preserve allocates a fresh array of 14 entries (indices 0 to 13) and drops
        ' the previous contents. An unrecognised code therefore leaves every entry with Nothing in
        ' Key and Value, not the previous chip's values. Each branch fills exactly indices 0 to
        ' 13, so adding a key to a branch without raising this bound throws
        ' IndexOutOfRangeException. Anything still holding the old array reference keeps the old
        ' data.
        ReDim CPU_Type(13) '#####  setup number of options

        ' Each branch writes the same fourteen keys in the same order, so a given index refers to
        ' the same setting for every chip. Only the values differ.
        If CPUCode = "138" Then '#####  PIC18F2420

            ' Index 0 is always CpuName after a True return.
            CPU_Type(Index_Counter).Key = "CpuName"
            ' Each branch's CpuName value matches the chip name in the remark on its own If or
            ' ElseIf line, and no two branches share a name. CpuName therefore tells which branch
            ' filled the table.
            CPU_Type(Index_Counter).Value = "PIC18F2420"

            ' Exactly one increment comes before each Key/Value pair after the first. Dropping one
            ' makes two settings share an index and leaves index 13 as Nothing. Adding an extra
            ' one pushes the last write to index 14, which throws because the array ends at 13.
            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            ' PinCount takes only four values across the table: 28, 40, 64 and 80. Like the sizes,
            ' it is stored as decimal text.
            CPU_Type(Index_Counter).Value = "28"

            Index_Counter += 1
            ' Sizes in the next entries are decimal text. The address ranges further on are
            ' six-digit hexadecimal text with no prefix, as values such as F00000 and 30000D show.
            CPU_Type(Index_Counter).Key = "WriteBlock"
            ' With MaxPacketSize at 128, this size fits 128 / 32 = 4 times into one packet.
            CPU_Type(Index_Counter).Value = "32"

            Index_Counter += 1
            ' ReadBlock is 1 in every branch.
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            ' EraseBlock is twice WriteBlock here, since 64 / 32 = 2. All eight branches with
            ' WriteBlock 32 have this 2:1 ratio. The other eight have equal write and erase sizes.
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            ' MaxPacketSize is 128 in every branch, which is at least as large as every WriteBlock
            ' value. The largest WriteBlock is 128.
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            ' 000800 is 2048, a whole multiple of both erase sizes used here: 2048 / 64 = 32
            ' blocks and 2048 / 128 = 16 blocks.
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            ' PMRangeLow is 000800 in all sixteen branches. The program range therefore always
            ' starts at address 2048, and only its high end varies from chip to chip.
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            ' Counting both ends, 000800 to 003FFF spans 0x3800 = 14336 bytes. That is 448 write
            ' blocks of 32 and 224 erase blocks of 64.
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' Read as base 16, 003FFF is 16383, so the inclusive span is 16383 - 2048 + 1 = 14336.
            ' Every PMRangeHigh in the table ends in FFF, so PMRangeHigh + 1 is a multiple of
            ' 4096. That makes it a multiple of every block size used, 32, 64 and 128.
            CPU_Type(Index_Counter).Value = "003FFF"

            Index_Counter += 1
            ' Counting both ends, F00000 to F000FF spans 256 addresses. The branches ending at
            ' F003FF span 1024.
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            ' DMRangeLow is F00000, which is 15728640 in decimal, in every branch. Only
            ' DMRangeHigh changes from chip to chip.
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            ' F000FF is 15728895, and 15728895 - 15728640 + 1 = 256. All eight branches with
            ' WriteBlock 32 end their data range here. Every other branch ends it at F003FF.
            CPU_Type(Index_Counter).Value = "F000FF"

            Index_Counter += 1
            ' 200000 to 200007 spans 8 addresses in every branch.
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            ' UMRangeLow 200000 is 2097152 and UMRangeHigh 200007 is 2097159. Both values are the
            ' same in every branch.
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            ' The low and high entries of each range sit at adjacent indices, low first: 6 and 7,
            ' 8 and 9, 10 and 11, 12 and 13. A reader that pairs the ends of a range by index
            ' relies on this order.
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            ' Counting both ends, 300000 to 30000F spans 16 addresses. The branches ending at
            ' 30000D span 14.
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            ' CFRangeLow 300000 is 3145728 in decimal and is the same in every branch.
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            ' 30000F is 3145743, and 3145743 - 3145728 + 1 = 16. This is the last of the fourteen
            ' entries and lands at index 13.
            CPU_Type(Index_Counter).Value = "30000F"

            ' After the last entry the counter equals the number of entries written, 14.
            Index_Counter += 1
            ' Set only after all fourteen entries are in place.
            CPUOption = True

        ElseIf CPUCode = "154" Then '#####  PIC18F6527

            ' Index_Counter is 0 on entry to every branch, because it was reset before the If and
            ' only one branch of the ElseIf chain runs per call. Each branch therefore starts
            ' writing at index 0.
            CPU_Type(Index_Counter).Key = "CpuName"
            CPU_Type(Index_Counter).Value = "PIC18F6527"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            ' This chip has 64 pins, the same as the "662" branch. Apart from CpuName, the two
            ' differ only in PMRangeHigh and CFRangeHigh.
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            ' This is the first branch where WriteBlock is 64. That equals EraseBlock, so one
            ' write block fills one erase block, and 128 / 64 = 2 write blocks fit in
            ' MaxPacketSize.
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' Counting both ends, 000800 to 00BFFF spans 0xB800 = 47104 bytes, which is 736 erase
            ' blocks of 64.
            CPU_Type(Index_Counter).Value = "00BFFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            ' F003FF gives this chip a data range of 1024 addresses, unlike the branches ending at
            ' F000FF, which have 256.
            CPU_Type(Index_Counter).Value = "F003FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000F"

            Index_Counter += 1
            ' CPUOption is set last, after index 13 is written, so a True return always comes with
            ' all fourteen entries filled.
            CPUOption = True

        ElseIf CPUCode = "215" Then '#####  PIC18F2480

            ' The order of the branches does not affect results. All sixteen codes are distinct,
            ' so at most one condition can match any input.
            CPU_Type(Index_Counter).Key = "CpuName"
            ' Every value except CpuName matches the PIC18F2420 branch.
            CPU_Type(Index_Counter).Value = "PIC18F2480"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "28"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "32"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' The program range ends at 003FFF in four branches: "138", "215", "134" and "213".
            ' All four have WriteBlock 32.
            CPU_Type(Index_Counter).Value = "003FFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F000FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000F"

            Index_Counter += 1
            ' Index_Counter now equals 14, one past the last valid index. It is a local and is not
            ' read after this point.
            CPUOption = True

        ElseIf CPUCode = "136" Then '#####  PIC18F2520

            CPU_Type(Index_Counter).Key = "CpuName"
            ' The "136", "214", "132" and "212" branches all end the program range at 007FFF. This
            ' branch and "214" have 28 pins, and the other two have 40.
            CPU_Type(Index_Counter).Value = "PIC18F2520"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "28"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "32"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' Counting both ends, 000800 to 007FFF spans 0x7800 = 30720 bytes. That is 960 write
            ' blocks of 32 and 480 erase blocks of 64.
            CPU_Type(Index_Counter).Value = "007FFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F000FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000F"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "214" Then '#####  PIC18F2580

            ' The codes are not in numeric order ("138", "154", "215", "136", ...). A branch's
            ' position in the chain only decides which condition is tested first, and since no two
            ' codes are equal the outcome is the same in any order.
            CPU_Type(Index_Counter).Key = "CpuName"
            ' Every value except CpuName matches the PIC18F2520 branch.
            CPU_Type(Index_Counter).Value = "PIC18F2580"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "28"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "32"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' 007FFF + 1 is 0x8000 = 32768, a multiple of 4096, as for every PMRangeHigh in the
            ' table.
            CPU_Type(Index_Counter).Value = "007FFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F000FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000F"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "134" Then '#####  PIC18F4420

            ' The "134" branch is the first of the 40-pin group. Like "213", it keeps the 003FFF
            ' program end used by the 28-pin "138" and "215" branches.
            CPU_Type(Index_Counter).Key = "CpuName"
            CPU_Type(Index_Counter).Value = "PIC18F4420"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            ' Forty pins together with WriteBlock 32 occur in four branches: "134", "213", "132"
            ' and "212".
            CPU_Type(Index_Counter).Value = "40"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "32"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' Dividing the 14336-byte span by MaxPacketSize gives 14336 / 128 = 112 full packets.
            CPU_Type(Index_Counter).Value = "003FFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F000FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000F"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "213" Then '#####  PIC18F4480

            CPU_Type(Index_Counter).Key = "CpuName"
            ' Every value except CpuName matches the PIC18F4420 branch.
            CPU_Type(Index_Counter).Value = "PIC18F4480"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "40"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "32"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            CPU_Type(Index_Counter).Value = "003FFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F000FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000F"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "132" Then '#####  PIC18F4520

            ' The "132" branch differs from "134" only in CpuName and PMRangeHigh. Pin count,
            ' block sizes, the data range and the configuration range are the same.
            CPU_Type(Index_Counter).Key = "CpuName"
            CPU_Type(Index_Counter).Value = "PIC18F4520"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "40"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "32"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' Raising PMRangeHigh from 003FFF to 007FFF more than doubles the span, from 14336 to
            ' 30720. This is because the fixed 2048-byte start is subtracted in both cases.
            CPU_Type(Index_Counter).Value = "007FFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F000FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000F"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "212" Then '#####  PIC18F4580

            CPU_Type(Index_Counter).Key = "CpuName"
            ' Every value except CpuName matches the PIC18F4520 branch.
            CPU_Type(Index_Counter).Value = "PIC18F4580"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "40"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "32"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            CPU_Type(Index_Counter).Value = "007FFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F000FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000F"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "48" Then '#####  PIC18F8720

            ' "48" is the only two-character code. Text such as "048" or "48 " does not match it
            ' and falls through to the empty Else like any other unmatched text.
            CPU_Type(Index_Counter).Key = "CpuName"
            CPU_Type(Index_Counter).Value = "PIC18F8720"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            ' Eighty pins occur in three branches: "48", "161" and "654". All three end the
            ' program range at 01FFFF and the data range at F003FF.
            CPU_Type(Index_Counter).Value = "80"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            ' WriteBlock 64 is paired with EraseBlock 64 here. In contrast, every 28-pin and
            ' 40-pin branch above uses the 32/64 pairing.
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' Counting both ends, 000800 to 01FFFF spans 0x1F800 = 129024 bytes, which is 2016
            ' erase blocks of 64.
            CPU_Type(Index_Counter).Value = "01FFFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            ' F003FF is 15729663, and 15729663 - 15728640 + 1 = 1024 data addresses.
            CPU_Type(Index_Counter).Value = "F003FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000F"

            Index_Counter += 1
            ' The 129024-byte program span of this branch equals 129024 / 128 = 1008 packets at
            ' MaxPacketSize.
            CPUOption = True

        ElseIf CPUCode = "161" Then '#####  PIC18F8722

            CPU_Type(Index_Counter).Key = "CpuName"
            ' Every value except CpuName matches the PIC18F8720 branch.
            CPU_Type(Index_Counter).Value = "PIC18F8722"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "80"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            CPU_Type(Index_Counter).Value = "01FFFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F003FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000F"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "662" Then '#####  PIC18F66K22

            ' The "662", "654", "674", "675" and "672" branches are the last five in the chain.
            ' All of them end CFRangeHigh at 30000D and DMRangeHigh at F003FF.
            CPU_Type(Index_Counter).Key = "CpuName"
            CPU_Type(Index_Counter).Value = "PIC18F66K22"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            ' This chip has 64 pins and a 00FFFF program end. The "154" branch has the same pin
            ' count but ends its program range at 00BFFF.
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' Counting both ends, 000800 to 00FFFF spans 0xF800 = 63488 bytes, which is 992 erase
            ' blocks of 64.
            CPU_Type(Index_Counter).Value = "00FFFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F003FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            ' This branch and the three K22 branches after it end the configuration range at
            ' 30000D, two addresses short of the other branches' 30000F.
            CPU_Type(Index_Counter).Value = "30000D"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "654" Then '#####  PIC18F87K22

            ' Pin count, program end and data end match the "48" and "161" branches. This branch
            ' differs from them in its block sizes and in CFRangeHigh.
            CPU_Type(Index_Counter).Key = "CpuName"
            CPU_Type(Index_Counter).Value = "PIC18F87K22"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "80"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            ' This is the only branch with 128-byte write and erase blocks. The others use 32 or
            ' 64. Here WriteBlock equals MaxPacketSize.
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            ' EraseBlock equals WriteBlock, so one write block still fills exactly one erase
            ' block, as in the 64-byte branches.
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            ' 128 / 128 = 1, so a single write block fills MaxPacketSize. This is the tightest
            ' ratio in the table.
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' The same 129024-byte span as the PIC18F8720 branch splits into 1008 erase blocks of
            ' 128 here.
            CPU_Type(Index_Counter).Value = "01FFFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F003FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            ' 30000D is 3145741, and 3145741 - 3145728 + 1 = 14 configuration addresses.
            CPU_Type(Index_Counter).Value = "30000D"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "674" Then '#####  PIC18F26K22

            ' The "674" branch pairs 28 pins with the same 64-byte blocks and 00FFFF program end
            ' that "662" uses with 64 pins.
            CPU_Type(Index_Counter).Key = "CpuName"
            CPU_Type(Index_Counter).Value = "PIC18F26K22"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "28"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' 00FFFF + 1 = 0x10000 = 65536, a multiple of 4096. The 63488-byte span therefore
            ' divides evenly into 992 blocks of 64 and 496 packets of 128.
            CPU_Type(Index_Counter).Value = "00FFFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F003FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000D"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "675" Then '#####  PIC18LF26K22

            CPU_Type(Index_Counter).Key = "CpuName"
            ' Every value except CpuName matches the PIC18F26K22 branch.
            CPU_Type(Index_Counter).Value = "PIC18LF26K22"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "28"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            CPU_Type(Index_Counter).Value = "00FFFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F003FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000D"

            Index_Counter += 1
            CPUOption = True

        ElseIf CPUCode = "672" Then '#####  PIC18F46K22

            CPU_Type(Index_Counter).Key = "CpuName"
            ' Only PinCount differs from the PIC18F26K22 branch, apart from CpuName.
            CPU_Type(Index_Counter).Value = "PIC18F46K22"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PinCount"
            CPU_Type(Index_Counter).Value = "40"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "WriteBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "ReadBlock"
            CPU_Type(Index_Counter).Value = "1"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "EraseBlock"
            CPU_Type(Index_Counter).Value = "64"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "MaxPacketSize"
            CPU_Type(Index_Counter).Value = "128"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeLow"
            CPU_Type(Index_Counter).Value = "000800"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "PMRangeHigh"
            ' Four branches end the program range at 00FFFF: "662", "674", "675" and "672". All
            ' four use 64-byte write and erase blocks.
            CPU_Type(Index_Counter).Value = "00FFFF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeLow"
            CPU_Type(Index_Counter).Value = "F00000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "DMRangeHigh"
            CPU_Type(Index_Counter).Value = "F003FF"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeLow"
            CPU_Type(Index_Counter).Value = "200000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "UMRangeHigh"
            CPU_Type(Index_Counter).Value = "200007"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeLow"
            CPU_Type(Index_Counter).Value = "300000"

            Index_Counter += 1
            CPU_Type(Index_Counter).Key = "CFRangeHigh"
            CPU_Type(Index_Counter).Value = "30000D"

            Index_Counter += 1
            ' To add a chip, add one more ElseIf with a code not already used and write the same
            ' fourteen keys in the same order. This keeps the array bound of 13 and index-based
            ' reads valid.
            CPUOption = True

        Else

        End If

        ' Unknown codes fall through the empty Else. In that case the function returns False and
        ' CPU_Type holds fourteen empty entries.
        Return CPUOption '#####  return value

    End Function


End Module
