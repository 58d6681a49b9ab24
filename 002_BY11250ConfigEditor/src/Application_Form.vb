''' <summary>
''' The edit-mode main form: maps the resources, opens a memory image file (Intel HEX or ICO) into
''' Virtual_FlashMemory and Virtual_EEpromMemory, opens each group's dialog and saves the image as
''' Intel HEX under the name form that SplitFileElements reads.
''' </summary>
Public Class Application_Form

    Private Sub Application_Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ButtonsPanel = Panel_Pulsanti
        Me.Controls.Add(Prepara_Griglie())
        Me.Controls("TabControl_Valori").BringToFront()
        If Setup_Resources() = False Then Exit Sub
        Prepara_Pulsanti()
        Leggi_Parametri()
        Aggiorna_Griglie()
    End Sub

    Private Sub Application_Form_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        F_Close_AppForm = True
        End
    End Sub

    Private Sub ApriToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ApriToolStripButton.Click
        Dim Dialogo As New OpenFileDialog With {.Filter = "Intel HEX / ICO (*.hex;*.inc;*.txt)|*.hex;*.inc;*.txt|*.*|*.*"}
        If Dialogo.ShowDialog() = DialogResult.OK Then Apri_Immagine(Dialogo.FileName)
    End Sub

    'Carica il file nelle memorie virtuali: la memoria di programma nella FLASH, quella dati nella EEPROM
    Public Function Apri_Immagine(ByVal NomeFile As String) As Boolean
        DevBuff_InputFile = My.Computer.FileSystem.ReadAllText(NomeFile)
        Dim Segmenti As MEMORYSEGMENTS = Conversione_InputStringa(DevBuff_InputFile, "FLASH")
        If Segmenti.ProgramMemory Is Nothing And Segmenti.DataMemory Is Nothing Then
            MsgBox("Errore: il file " & NomeFile & " non è un'immagine valida (Intel HEX o ICO).", MsgBoxStyle.Critical)
            Return False
        End If
        Carica_Memoria(Segmenti.ProgramMemory, Virtual_FlashMemory)
        Carica_Memoria(Segmenti.DataMemory, Virtual_EEpromMemory)
        Me.Text = "BY11250 Config Editor - " & IO.Path.GetFileName(NomeFile)
        Leggi_Parametri()
        Aggiorna_Griglie()
        Return True
    End Function

    'Riempie la memoria (FFh dove il file non ha dati) dalle righe "indirizzo XX XX ..." di un segmento
    Private Sub Carica_Memoria(ByVal Segmento As StringBuilder6, ByVal Memoria() As Byte)
        For i As Integer = 0 To Memoria.Length - 1
            Memoria(i) = &HFF
        Next
        If Segmento Is Nothing Then Exit Sub
        For Each Riga As String In Split(CStr(Segmento), vbLf)
            If Len(Riga) <= 6 Then Continue For
            Dim Indirizzo As Integer = CInt("&H" & Mid(Riga, 1, 6))
            Dim Celle() As String = Split(Mid(Riga, 8), " ")
            For k As Integer = 0 To Celle.Count - 1
                If Celle(k) <> "--" And Indirizzo + k < Memoria.Length Then Memoria(Indirizzo + k) = CByte("&H" & Celle(k))
            Next
        Next
    End Sub

    'Righe "indirizzo XX XX ..." di 16 celle, con -- per i byte a FFh
    Private Function Memoria_Assoluta(ByVal Memoria() As Byte, ByVal Base As Integer) As String
        Dim Testo As New StringBuilder6
        For Riga As Integer = 0 To Memoria.Length - 1 Step 16
            Dim Celle As String = ""
            For k As Integer = Riga To Riga + 15
                Celle &= If(Memoria(k) = &HFF, " --", " " & Dec2Hex(Memoria(k), 2))
            Next
            If Celle.Replace(" --", "") <> "" Then Testo &= Dec2Hex(Base + Riga, 6) & Celle & vbLf
        Next
        Return CStr(Testo)
    End Function

    Private Sub SalvaToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SalvaToolStripButton.Click
        Dim Dialogo As New SaveFileDialog With {.Filter = "Intel HEX (*.hex)|*.hex", .FileName = "FLASH_00_BY11250_CONFIG_000000_00FFFF_001.hex"}
        If Dialogo.ShowDialog() = DialogResult.OK Then Salva_Immagine(Dialogo.FileName)
    End Sub

    'Salva FLASH ed EEPROM (dati a F00000h) in formato Intel HEX; il nome deve essere AREA_x_KEY_TITLE_START_END_REV.ext
    Public Function Salva_Immagine(ByVal NomeFile As String) As Boolean
        Dim Segmento As MemorySegment = SplitFileElements(NomeFile)
        If Segmento.FileNameFound Is Nothing Then Return False
        Dim Testo As String = INHX32_Export(Memoria_Assoluta(Virtual_FlashMemory, 0) & Memoria_Assoluta(Virtual_EEpromMemory, &HF00000))
        My.Computer.FileSystem.WriteAllText(NomeFile, Testo, False, System.Text.Encoding.ASCII)
        Me.Text = "BY11250 Config Editor - " & Segmento.Title & " rev. " & Segmento.Revisione
        Return True
    End Function

End Class
