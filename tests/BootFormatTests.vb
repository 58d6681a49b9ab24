Imports Xunit

Namespace Boot

''' <summary>The updater's framing and its Intel HEX reader and checks, as the updater's modules hold them.</summary>
Public Class BootFormatTests

    <Fact>
    Public Sub A_frame_is_two_STX_the_escaped_payload_and_checksum_and_ETX()
        ' The expected checksum is the byte that brings the payload's sum to zero modulo 256, for
        ' example 0 + 2 = 2 gives FE, and 0F + 04 + 05 = 18 gives E8.
        Assert.Equal(New Byte() {&HF, &HF, 0, 2, &HFE, 4}, CType(BOOT_18F.Funzioni_Device.BuildTxPacket({0, 2}), Byte()))
        ' 0F, 04 and 05 in the payload, and a checksum of 04, each go out behind a 05.
        Assert.Equal(New Byte() {&HF, &HF, 5, &HF, 5, 4, 5, 5, &HE8, 4}, CType(BOOT_18F.Funzioni_Device.BuildTxPacket({&HF, 4, 5}), Byte()))
        ' Here 01 + FB = FC, so the checksum is 04, and being 04 it is escaped behind a 05 like a
        ' payload byte.
        Assert.Equal(New Byte() {&HF, &HF, 1, &HFB, 5, 4, 4}, CType(BOOT_18F.Funzioni_Device.BuildTxPacket({1, &HFB}), Byte()))
        Assert.Equal(New Byte() {&HF, &HF, 0, 0, 0, 4}, CType(BOOT_18F.Funzioni_Device.BuildTxPacket({0, 0}), Byte()))
    End Sub

    ''' <summary>
    ''' ValidateHEXFile takes a folder and a file name, so the text goes into a fresh folder of its
    ''' own under the temp path.
    ''' </summary>
    Private Shared Function Check(hex As String) As Short
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllText(IO.Path.Combine(folder, "t.hex"), hex)
        Return BOOT_18F.Funzioni_HEX.ValidateHEXFile(folder, "t.hex")
    End Function

    <Fact>
    Public Sub The_HEX_check_refuses_a_wrong_checksum_a_stray_line_a_missing_end_and_an_empty_file()
        Dim good = IntelHex(I2CImage(1))
        Assert.Equal(1S, Check(good))
        ' Only the first data record starts with ":10000000", so this changes its offset byte and
        ' leaves its stored checksum unchanged, which then no longer matches.
        Assert.Equal(-3S, Check(good.Replace(":10000000", ":10000001")))
        Assert.Equal(-4S, Check("X" & good))
        Assert.Equal(-5S, Check(good.Replace(":00000001FF", "")))
        Assert.Equal(-1S, Check(""))
    End Sub

    <Fact>
    Public Sub The_HEX_reader_places_each_byte_at_its_address_and_values_are_read_back_in_either_order()
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllText(IO.Path.Combine(folder, "cpu.hex"), IntelHex(CpuImage(1)))
        ' The array is sized to the image's byte count, one element for each address the HEX file
        ' holds.
        Dim memory(CpuImage(1).Count - 1) As BOOT_18F.DichiarazioniPubbliche.IndirizzoHEX_DatoHEX
        Assert.Equal(1S, BOOT_18F.Funzioni_HEX.ImportP18HEXFile(folder, "cpu.hex", memory))
        Assert.Equal({"000000", "000001"}, {memory(0).IndirizzoHEX, memory(1).IndirizzoHEX})
        Assert.Equal("F00000", memory.First(Function(m) m.IndirizzoHEX.StartsWith("F0")).IndirizzoHEX)
        ' The two bytes at 000F02 are F2 2B: read little-endian they give 2BF2, which is 11250,
        ' and read the other way they give F22B.
        Assert.Equal(11250L, BOOT_18F.Funzioni_HEX.ReadDECValue_Filememory(memory, "000F02", "2", True))
        Assert.Equal(&HF22BL, BOOT_18F.Funzioni_HEX.ReadDECValue_Filememory(memory, "000F02", "2", False))
        ' The ID words at 200000 hold 39 30 00 00, which gives 3039 little-endian, that is 12345.
        Assert.Equal(12345L, BOOT_18F.Funzioni_HEX.ReadDECValue_Filememory(memory, "200000", "4", True))
    End Sub

    <Fact>
    Public Sub Greying_an_image_keeps_its_black_pixels()
        Dim image As New Drawing.Bitmap(1, 1)
        image.SetPixel(0, 0, Drawing.Color.Black)
        ' Funzioni_Grafiche is looked up by name in the updater's assembly and its method is
        ' invoked by reflection. Greying black keeps it black, because every channel is zero.
        Dim grey = GetType(BOOT_18F.Funzioni_HEX).Assembly.GetType("BOOT_18F.Funzioni_Grafiche").GetMethod("ScalaDiGrigi").Invoke(Nothing, {image})
        Assert.Equal(Drawing.Color.Black.ToArgb(), CType(grey, Drawing.Bitmap).GetPixel(0, 0).ToArgb())
    End Sub

End Class

End Namespace
