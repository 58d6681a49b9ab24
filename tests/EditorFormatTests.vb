Imports Xunit
Imports BY11250_Config_Editor

Namespace Editor

''' <summary>The config editor's map reader, value conversions and image formats.</summary>
<Collection("Editor")>
Public Class EditorFormatTests

    ''' <summary>
    ''' The session is shared by every class in the "Editor" collection, so a map loaded here stays
    ''' in force for the other tests until it is reloaded.
    ''' </summary>
    Private ReadOnly Session As EditorSession
    Private ReadOnly Ui As Agent
    Private Const Main As String = EditorSession.Main

    Public Sub New(session As EditorSession)
        Me.Session = session
        Ui = session.Tool.Agent
    End Sub

    ''' <summary>A map of one parameter (and the lines given) and one resource.</summary>
    Private Shared Function Map(ParamArray lines As String()) As String
        ' Parameter A's lines come first and the given lines follow them inside the EEPROM block,
        ' before its end marker; one FLASH resource R closes the map.
        Dim text = {";<EEPROM>", "PKEY_A#RW#0x0000", "PIDP_A#.1", "PLEN_A#.1", "PMIN_A#.0", "PMAX_A#.9", "PDEF_A#.0", "PSTP_A#.1", "PSGN_A#.0", "PTYP_A#NUM", "PDES_A#; a", "PGRP_A#G#"}.
            Concat(lines).Concat({";<ENDEEPROM>", ";<FLASH>", "RKEY_R#RW#0x7000", "RLEN_R#.4", "RDIV_R#.1", "RIDA_R#.1", "RDES_R#; r", "RGRP_R#G#", ";<ENDFLASH>"})
        Return String.Join(vbCrLf, text) & vbCrLf
    End Function

    Private Function MapError(text As String) As String
        ' The call is posted rather than made so the test can answer the message box it raises;
        ' Answer returns that box's text, and the posted call's result, once set, must be False.
        Ui.PostShared(Main, "_MAIN_Application", "Mappa_Risorse", text)
        Dim message = Session.Tool.Answer(seconds:=15)
        Assert.True(ToolDomain.Until(Function() Ui.Posted() IsNot Nothing))
        Assert.Equal(False, Ui.Posted())
        Return message
    End Function

    <Fact>
    Public Sub The_map_reader_refuses_a_broken_map_and_reads_the_shipped_one()
        Try
            ' Parameter B reuses A's ID (.1), so the map is refused even though B's own lines are
            ' complete.
            Assert.Equal("Parametro ID è duplicato per <B> (1).", MapError(Map("PKEY_B#RW#0x0001", "PIDP_B#.1", "PLEN_B#.1", "PMIN_B#.0", "PMAX_B#.9", "PDEF_B#.0", "PSTP_B#.1", "PSGN_B#.0", "PTYP_B#FLG", "PDES_B#; b", "PGRP_B#G#")))
            ' B'1100' is binary 12, above B's maximum 0x0A = 10, so the factory value is refused.
            Assert.StartsWith("Parameter <B>: il valore di fabbrica (12)", MapError(Map("PKEY_B#RW#0x0001", "PIDP_B#.2", "PLEN_B#.1", "PMIN_B#.0", "PMAX_B#0x0A", "PDEF_B#B'1100'", "PSTP_B#.1", "PSGN_B#.0", "PTYP_B#NUM", "PDES_B#; b", "PGRP_B#G#")))
            ' An ENDFLASH marker inside the EEPROM block ends the wrong area.
            Assert.Equal("Errore marcatore fine area (Area=EEPROM, EndBlock=FLASH).", MapError(Map(";<ENDFLASH>")))
            Assert.Equal("Parametri: <TYPE> sconosciuto per <A>.", MapError(Map("PTYP_A#TXT")))
        Finally
            ' Restores the shipped map for the rest of the collection even when an assertion above
            ' fails.
            Assert.Equal(True, Ui.CallShared(Main, "_MAIN_Application", "Setup_Resources"))
        End Try
    End Sub

    <Fact>
    Public Sub Map_values_convert_from_hex_decimal_and_binary_signed_or_not()
        ' Only the text after "#" and before ";" counts here: 0x1F4 = 500.
        Assert.Equal("500", Funzioni_Device.StrToDecStr("PMAX_X#0x1F4 ; max", 2, False))
        ' With length 1 only the low byte is kept: 0x1234 gives 0x34 = 52.
        Assert.Equal("52", Funzioni_Device.StrToDecStr("0x1234", 1, False))
        Assert.Equal("-1", Funzioni_Device.StrToDecStr("0xFF", 1, True))
        ' An unsigned one-byte read of -1 wraps to its two's complement, 255; a number with no
        ' prefix, such as 12, yields an empty string.
        Assert.Equal("255", Funzioni_Device.StrToDecStr("PMIN_X#-.1", 1, False))
        Assert.Equal("-5", Funzioni_Device.StrToDecStr("-.5", 1, True))
        Assert.Equal("-2", Funzioni_Device.StrToDecStr("B'11111110'", 1, True))
        Assert.Equal("", Funzioni_Device.StrToDecStr("PDEF_X#12", 1, False))
        ' One byte of -1 is eight ones, but 300 comes out as nine bits, wider than the length
        ' asked.
        Assert.Equal("11111111", Funzioni_Device.DecToBinString(-1, 1))
        Assert.Equal("100101100", Funzioni_Device.DecToBinString(300, 1))
        ' The width comes from the string: sixteen ones read signed are -1; a digit other than 0
        ' or 1 gives an empty string.
        Assert.Equal("-1", Funzioni_Device.BinToDecString("1111111111111111", True))
        Assert.Equal("", Funzioni_Device.BinToDecString("10201", False))
    End Sub

    <Fact>
    Public Sub Values_go_into_the_image_big_endian_with_negatives_in_twos_complement()
        ' 300 = 1*256 + 44, high byte first; -2 in two bytes is FF FE; 256 does not fit one byte,
        ' so the result is Nothing.
        Assert.Equal(New Byte() {1, 44}, CType(M_Modo_Editor.StrDecToBytesML("300", 2), Byte()))
        Assert.Equal(New Byte() {&HFF, &HFE}, CType(M_Modo_Editor.StrDecToBytesML("-2", 2), Byte()))
        Assert.Null(M_Modo_Editor.StrDecToBytesML("256", 1))
    End Sub

    <Fact>
    Public Sub The_image_exports_as_Intel_HEX_records_split_at_gaps()
        ' A dump line: start address 0x10, then sixteen byte columns, with "--" marking a byte
        ' that is absent.
        Dim line = "000010 AA BB -- CC" & String.Concat(Enumerable.Repeat(" --", 12))
        ' The gap at 0x12 splits the data into two records; the first record's checksum is 0x100
        ' minus the low byte of 02+00+10+00+AA+BB = 0x177, which is 0x89.
        Assert.Equal(":020000040000FA" & vbCrLf & ":02001000AABB89" & vbCrLf & ":01001300CC20" & vbCrLf & ":00000001FF" & vbCrLf,
                     CStr(Ui.CallShared(Main, "Funzioni_Device", "INHX32_Export", line)))
    End Sub

    <Fact>
    Public Sub An_ICO_text_file_opens_into_the_program_memory()
        ' The DB line is read as decimal (.65), hex (0x42 or a bare B5), quoted characters and
        ' binary.
        Assert.Equal("True", Ui.Call(Main, "Apri_Immagine", Session.File("testo.inc", "; REL_ICO" & vbCrLf & "DB .65, 0x42, ""CD"", B5, B'10000001 ; testo" & vbCrLf)))
        ' Bytes 0 to 6 of FLASH hold the six values written, then 0xFF where the file wrote
        ' nothing.
        Assert.Equal(New Byte() {65, 66, 67, 68, &HB5, &H81, &HFF}, CType(Ui.CallShared(Main, "M_Modo_Editor", "ReadRangeFileMem", 0UI, 6UI, "FLASH"), Byte()))
    End Sub

End Class

End Namespace
