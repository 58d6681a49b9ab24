Partial Public Class MemoryControl_Form

    ''' <summary>
    ''' Saves the I2C FRAM box as an Intel HEX file under a free numbered name in I2CFRAM_MEM\HEX,
    ''' as its three sibling Salva buttons do for their memories.
    ''' </summary>
    Private Sub SalvaToolStripButton_I2CFRAM_Click(sender As Object, e As EventArgs) Handles SalvaToolStripButton_I2CFRAM.Click
        Dim HexaLines As String
        Dim ExportLine() As String

        If String.IsNullOrEmpty(RichTextBox_I2CFRAM_InputOutput.Text) Then Exit Sub

        DevBuff_I2CFRAM_MemoryInput = RichTextBox_I2CFRAM_InputOutput.Text
        ' The text is split at line feeds and the first line at spaces. When its first token is
        ' two characters long, the text first goes through AbsoluteMem with the box's start and
        ' end addresses.
        ExportLine = Split(DevBuff_I2CFRAM_MemoryInput, Chr(&HA))
        ExportLine = Split(ExportLine(0), Chr(&H20))
        If Len(ExportLine(0)) = 2 Then
            DevBuff_I2CFRAM_MemoryInput = AbsoluteMem(DevBuff_I2CFRAM_MemoryInput, TextBox_I2CFRAM_StartAddress.Text, TextBox_I2CFRAM_EndAddress.Text, I2CFram_Spec.FullRangeHigh)
        End If

        HexaLines = INHX32_Export(DevBuff_I2CFRAM_MemoryInput)
        ' An empty export ends the method before any dialog opens.
        If String.IsNullOrEmpty(HexaLines) Then Exit Sub
        Try
            SaveFileDialog1.Tag = "I2CFRAM"
            SaveFileDialog1.Filter = "File (*.hex)|*.HEX"
            ' The folder is created if it is missing, so the dialog can open there and the name
            ' probe below checks it.
            My.Computer.FileSystem.CreateDirectory((My.Application.Info.DirectoryPath) & "\I2CFRAM_MEM\HEX")
            SaveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\I2CFRAM_MEM\HEX"

            Dim i As Integer = 0
            Dim filename As String = "I2CFRAM_HEX_keyword_title_" & LowRange(DevBuff_I2CFRAM_MemoryInput) & "_" & HighRange(DevBuff_I2CFRAM_MemoryInput) & "_"
            ' The counter rises until no file with that Dec2Hex suffix exists, so an existing file
            ' is never proposed.
            While My.Computer.FileSystem.FileExists(SaveFileDialog1.InitialDirectory & "\" & filename & Dec2Hex(CDbl(i), 2) & ".hex")
                i = i + 1
            End While
            SaveFileDialog1.FileName = filename & Dec2Hex(CDbl(i), 2) & ".hex"

            ' The flag is cleared first so that a True left from an earlier save cannot trigger
            ' this write.
            F_SalvaFile = False
            SaveFileDialog1.ShowDialog()
            ' An existing file is overwritten, not appended to.
            If F_SalvaFile Then My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, HexaLines, False, System.Text.Encoding.ASCII)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
