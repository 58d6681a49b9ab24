Imports Xunit

Namespace Editor

''' <summary>BY11250_Config_Editor (002) in edit mode, run as the program runs with /lang=it /mode=edit.</summary>
Public Class EditorSession
    Public Const Main As String = "Application_Form"
    Public ReadOnly Tool As New ToolDomain("BY11250_Config_Editor", "/lang=it", "/mode=edit")
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        ToolDomain.Until(Function() Tool.Agent.IsOpen(Main) AndAlso Tool.Agent.Read(Main, "DGV_Parametri.RowCount") <> "0")
    End Sub

    ''' <summary>An image: inputs, relays and POD/SMS texts of a configured BY11250, as Intel HEX.</summary>
    Public Function Image() As String
        Dim bytes As New SortedDictionary(Of Integer, Byte)
        Dim put = Sub(address As Integer, data As Byte())
                      For i = 0 To data.Length - 1
                          bytes(address + i) = data(i)
                      Next
                  End Sub
        put(&HF00000, {0, 25, 0, 10, 1, 0, 5, 0, 7, 0})        ' IN1 25/10 NC, IN2 5/7 NO
        put(&HF00010, {1, 2, 0})                                ' relays 1, 2, 0
        put(&H7000, Text.Encoding.ASCII.GetBytes("IT001E12345678  "))
        put(&H7100, Text.Encoding.ASCII.GetBytes("IN1 >K< OUT >Y< POD >P<>Z<".PadRight(140)))
        Return Boot.BootPackage.IntelHex(bytes)
    End Function

    Public Function File(name As String, content As String) As String
        Dim path = IO.Path.Combine(Folder, name)
        IO.File.WriteAllText(path, content)
        Return path
    End Function
End Class

Public Class EditorTests
    Implements IClassFixture(Of EditorSession)

    Private ReadOnly Session As EditorSession
    Private ReadOnly Ui As Agent
    Private Const Main As String = EditorSession.Main

    Public Sub New(session As EditorSession)
        Me.Session = session
        Ui = session.Tool.Agent
        Assert.Equal("True", Ui.Call(Main, "Apri_Immagine", session.File("immagine.hex", session.Image())))
    End Sub

    Private Function Eeprom(address As Integer, count As Integer) As Byte()
        Return CType(Ui.CallShared(Main, "M_Modo_Editor", "ReadRangeFileMem", CUInt(address), CUInt(address + count - 1), "EEPROM"), Byte())
    End Function

    Private Function Value(key As String) As String
        For row = 0 To 40
            If Ui.Cell(Main, "DGV_Parametri", "Chiave", row) = key Then Return Ui.Cell(Main, "DGV_Parametri", "Valore", row)
        Next
        Return Nothing
    End Function

    ''' <summary>The group checksum the map asks for: ones' complement of the byte sum, big-endian.</summary>
    Private Function Checksum(address As Integer, count As Integer) As Byte()
        Dim sum = (Eeprom(address, count).Sum(Function(b) CInt(b)) And &HFFFF) Xor &HFFFF
        Return {CByte(sum >> 8), CByte(sum And &HFF)}
    End Function

    Private Function OpenDialog(button As String, dialog As String) As Boolean
        Ui.Press(Main, button)
        Return ToolDomain.Until(Function() Ui.IsOpen(dialog))
    End Function

    <Fact>
    Public Sub The_map_gives_one_button_a_group_and_the_image_values_show_in_the_grids()
        Assert.Equal("25", Value("DelayOn_IN1"))
        Assert.Equal("1", Value("Config_IN1"))
        Assert.Equal("2", Value("SelModeRel2"))
        Assert.Equal("IT001E12345678", Ui.Cell(Main, "DGV_Risorse", "Testo", 0))
    End Sub

End Class

End Namespace
