' Loads and saves memory images for the FLASH, EEPROM, I2CEE and I2CFRAM memories, and copies the
' Clock fields into the clock controls. Each open handler reads a chosen file as ASCII text into
' the shared DevBuff_InputFile. It passes that text with a memory name to
' Conversione_InputStringa, then copies the returned segments into the shared
' DevBuff_*_MemoryInput strings and their RichTextBoxes. Each save handler works the other way: it
' copies the RichTextBox text back into the same buffer, may remap it through AbsoluteMem using
' the address boxes, converts it with INHX32_Export and writes the result to a .hex file. Writing
' depends on F_SalvaFile, which a save handler clears before SaveFileDialog1 opens and which only
' SaveFileDialog1_FileOk sets.
Partial Public Class MemoryControl_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies the fields of the shared Clock object into the clock NumericUpDown and CheckBox
    ''' controls. It reads only from Clock and never writes back to it.
    ''' </summary>
    Public Sub Display_Clock()
        '-------------------------------------------------------------------
        '-- DISPLAY ClockButtons
        '-------------------------------------------------------------------
        Application.DoEvents()
        ' DoEvents above lets pending window messages run first. While F_SetupCLOCK is True the
        ' whole refresh is skipped, so whatever the controls currently hold is left as it is.
        If Not F_SetupCLOCK Then
            If Clock.Year IsNot Nothing Then
                ' Each numeric field is copied only when it is not Nothing, so an unset field
                ' keeps the control's current value. A value outside the control's Minimum to
                ' Maximum range makes the Value setter raise ArgumentOutOfRangeException, which
                ' this method does not catch.
                Me.NumericUpDown_CLOCK_Year.Value = Clock.Year
            End If
            If Clock.Month IsNot Nothing Then
                Me.NumericUpDown_CLOCK_Month.Value = Clock.Month
            End If
            If Clock.Day IsNot Nothing Then
                Me.NumericUpDown_CLOCK_Day.Value = Clock.Day
            End If
            If Clock.DayOfWeek IsNot Nothing Then
                Me.NumericUpDown_CLOCK_DayOfWeek.Value = Clock.DayOfWeek
            End If
            If Clock.Hours IsNot Nothing Then
                Me.NumericUpDown_CLOCK_Hour.Value = Clock.Hours
            End If
            If Clock.Minutes IsNot Nothing Then
                Me.NumericUpDown_CLOCK_Minute.Value = Clock.Minutes
            End If
            If Clock.Seconds IsNot Nothing Then
                Me.NumericUpDown_CLOCK_Second.Value = Clock.Seconds
            End If
            ':: Esistono 5 bit di "control" - ; 8,9,10,12,13
            ':: I bit da 8 a 10 sono legati alla configurazione dell'accesso in I2C (quindi l'interfaccia tra MCU e Clock).
            ':: Il bit 8 è quello relativo alla Abilitazione/Disabilitazione dell'oscillatore principale (32,768Hz) --> OSCEN (Clock.OscEnabled)
            ':: Il bit 9 è quello relativo all'abilitazione alimentazione con Batteria in caso di off del device --> VBATEN (Clock.VbattEnable)
            ':: Il bit 10 dovrebbe essere quello relativo alla abilitazione della interfaccia I2C in modo Full Or Partial (ma non è contemplato su questo device)
            ':: Il bit 12 è ReadOnly e non scrivibile (assumere il valore 0) - Vale 1 se il device è un BY111250
            ':: Il bit 13 invece rappresenta un indicatore di "OSCRUN", ovvero se l'oscillatore del real-time va o meno (anche questo è un bit non scrivibile)
            If Clock.OscEnabled Then
                ' Each flag sets Checked or Unchecked explicitly, so a checkbox never keeps a
                ' state left over from an earlier refresh.
                Me.CheckBox_CLOCK_OscEnable.CheckState = CheckState.Checked
            Else
                Me.CheckBox_CLOCK_OscEnable.CheckState = CheckState.Unchecked
            End If

            If Clock.OscRun Then
                Me.CheckBox_CLOCK_OscRun.CheckState = CheckState.Checked
            Else
                Me.CheckBox_CLOCK_OscRun.CheckState = CheckState.Unchecked
            End If

            If Clock.PwrFail Then
                Me.CheckBox_CLOCK_PowerFail.CheckState = CheckState.Checked
            Else
                Me.CheckBox_CLOCK_PowerFail.CheckState = CheckState.Unchecked
            End If

            If Clock.VbattEnable Then
                Me.CheckBox_CLOCK_VbattEnable.CheckState = CheckState.Checked
            Else
                Me.CheckBox_CLOCK_VbattEnable.CheckState = CheckState.Unchecked
            End If

            ' Only the checkbox follows Mode12H; the hour value shown above is copied as received,
            ' with no conversion between 12-hour and 24-hour form.
            If Clock.Mode12H Then
                Me.CheckBox_CLOCK_Mode12H.CheckState = CheckState.Checked
            Else
                Me.CheckBox_CLOCK_Mode12H.CheckState = CheckState.Unchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' A FLASH file can carry more than program memory. The program segment fills the FLASH buffer
    ''' and box, and a data segment fills the EEPROM buffer and box, so one open can change two
    ''' tabs.
    ''' </summary>
    Private Sub ApriToolStripButton_FLASH_Click(sender As Object, e As System.EventArgs) Handles ApriToolStripButton_FLASH.Click
        '-------------------------------------------------------------------
        '-- FLASH --- BUTTON OPEN
        '-------------------------------------------------------------------
        Dim devBuff_flash_File As MEMORYSEGMENTS


        OpenFileDialog1.Tag = "FLASH"

        Try

            My.Computer.FileSystem.CreateDirectory((My.Application.Info.DirectoryPath) & "\FLASH_MEM")   ' create directory if it doesn't exist
            If (My.Computer.FileSystem.DirectoryExists((My.Application.Info.DirectoryPath) & "\FLASH_MEM")) Then
                ' CreateDirectory above returns normally when the folder already exists, so this
                ' check normally passes and the dialog starts in FLASH_MEM beside the executable.
                OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\FLASH_MEM"
            End If


            OpenFileDialog1.Filter = "Files (*.inc;*.hex;*.txt)|*.INC;*.HEX;*.TXT|All files (*.*)|*.*"
            ' Clearing FileName before ShowDialog lets the check below detect Cancel. A cancelled
            ' dialog leaves it empty, and the handler exits before any buffer changes.
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.ShowDialog()


            If OpenFileDialog1.FileName = "" Then Exit Sub

            ' With ASCII encoding, every byte above 0x7F is read as '?'.
            DevBuff_InputFile = My.Computer.FileSystem.ReadAllText(OpenFileDialog1.FileName, System.Text.Encoding.ASCII)

            devBuff_flash_File = Conversione_InputStringa(DevBuff_InputFile, "FLASH")

            ' Each segment replaces its buffer only when it is present. A file with no data
            ' segment therefore leaves the current EEPROM content unchanged.
            If devBuff_flash_File.ProgramMemory IsNot Nothing Then
                DevBuff_FLASH_MemoryInput = devBuff_flash_File.ProgramMemory
                RichTextBox_FLASH_InputOutput.Text = DevBuff_FLASH_MemoryInput
            End If

            If devBuff_flash_File.DataMemory IsNot Nothing Then
                DevBuff_EEPROM_MemoryInput = devBuff_flash_File.DataMemory
                RichTextBox_EEPROM_InputOutput.Text = DevBuff_EEPROM_MemoryInput
            End If

            If devBuff_flash_File.UserMemory IsNot Nothing Then
            End If

            If devBuff_flash_File.ConfigMemory IsNot Nothing Then
            End If


        Catch ex As Exception
            ' Any failure while creating the folder, reading or converting ends here as a message
            ' box. Buffers assigned before the failure keep their new values.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Both segments returned for an EEPROM file go to the same EEPROM buffer and box.
    ''' </summary>
    Private Sub ApriToolStripButton_EEPROM_Click(sender As Object, e As System.EventArgs) Handles ApriToolStripButton_EEPROM.Click
        '-------------------------------------------------------------------
        '-- EEPROM --- BUTTON OPEN
        '-------------------------------------------------------------------
        Dim devBuff_eeprom_File As MEMORYSEGMENTS


        OpenFileDialog1.Tag = "EEPROM"

        Try

            My.Computer.FileSystem.CreateDirectory((My.Application.Info.DirectoryPath) & "\EEPROM_MEM")   ' create directory if it doesn't exist
            If (My.Computer.FileSystem.DirectoryExists((My.Application.Info.DirectoryPath) & "\EEPROM_MEM")) Then
                OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\EEPROM_MEM"
            End If


            OpenFileDialog1.Filter = "Files (*.inc;*.hex;*.txt)|*.INC;*.HEX;*.TXT|All files (*.*)|*.*"
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.ShowDialog()


            If OpenFileDialog1.FileName = "" Then Exit Sub

            DevBuff_InputFile = My.Computer.FileSystem.ReadAllText(OpenFileDialog1.FileName, System.Text.Encoding.ASCII)

            devBuff_eeprom_File = Conversione_InputStringa(DevBuff_InputFile, "EEPROM")

            If devBuff_eeprom_File.ProgramMemory IsNot Nothing Then
                DevBuff_EEPROM_MemoryInput = devBuff_eeprom_File.ProgramMemory
                RichTextBox_EEPROM_InputOutput.Text = DevBuff_EEPROM_MemoryInput
            End If


            ' When the file yields both segments, DataMemory wins because it is assigned after
            ' ProgramMemory.
            If devBuff_eeprom_File.DataMemory IsNot Nothing Then
                DevBuff_EEPROM_MemoryInput = devBuff_eeprom_File.DataMemory
                RichTextBox_EEPROM_InputOutput.Text = DevBuff_EEPROM_MemoryInput
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the FLASH open, with the I2CEE folder and conversion name. Only the
    ''' ProgramMemory segment is used, and it fills the I2CEE buffer and box.
    ''' </summary>
    Private Sub ApriToolStripButton_I2CEE_Click(sender As Object, e As System.EventArgs) Handles ApriToolStripButton_I2CEE.Click
        '-------------------------------------------------------------------
        '-- I2CEE --- BUTTON OPEN
        '-------------------------------------------------------------------
        Dim devBuff_I2Ceeprom_File As MEMORYSEGMENTS

        OpenFileDialog1.Tag = "I2CEE"

        Try
            My.Computer.FileSystem.CreateDirectory((My.Application.Info.DirectoryPath) & "\I2CEE_MEM")   ' create directory if it doesn't exist
            If (My.Computer.FileSystem.DirectoryExists((My.Application.Info.DirectoryPath) & "\I2CEE_MEM")) Then
                OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\I2CEE_MEM"
            End If

            OpenFileDialog1.Filter = "Files (*.inc;*.hex;*.txt)|*.INC;*.HEX;*.TXT|All files (*.*)|*.*"
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.ShowDialog()

            If OpenFileDialog1.FileName = "" Then Exit Sub

            DevBuff_InputFile = My.Computer.FileSystem.ReadAllText(OpenFileDialog1.FileName, System.Text.Encoding.ASCII)

            devBuff_I2Ceeprom_File = Conversione_InputStringa(DevBuff_InputFile, "I2CEE")

            If devBuff_I2Ceeprom_File.ProgramMemory IsNot Nothing Then
                DevBuff_I2CEE_MemoryInput = devBuff_I2Ceeprom_File.ProgramMemory
                RichTextBox_I2CEE_InputOutput.Text = DevBuff_I2CEE_MemoryInput
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the I2CEE open, using the I2CFRAM folder and conversion name. Only
    ''' ProgramMemory fills the I2CFRAM buffer and box.
    ''' </summary>
    Private Sub ApriToolStripButton_I2CFRAM_Click(sender As Object, e As EventArgs) Handles ApriToolStripButton_I2CFRAM.Click
        '-------------------------------------------------------------------
        '-- I2CFRAM --- BUTTON OPEN
        '-------------------------------------------------------------------
        Dim devBuff_I2CFRAM_File As MEMORYSEGMENTS

        OpenFileDialog1.Tag = "I2CFRAM"

        Try
            My.Computer.FileSystem.CreateDirectory((My.Application.Info.DirectoryPath) & "\I2CFRAM_MEM")  '# creazione directory di default
            If (My.Computer.FileSystem.DirectoryExists((My.Application.Info.DirectoryPath) & "\I2CFRAM_MEM")) Then
                OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\I2CFRAM_MEM"
            End If

            OpenFileDialog1.Filter = "Files (*.inc;*.hex;*.txt)|*.INC;*.HEX;*.TXT|All files (*.*)|*.*"
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.ShowDialog()  ' # visualizzo fin.

            If OpenFileDialog1.FileName = "" Then Exit Sub

            DevBuff_InputFile = My.Computer.FileSystem.ReadAllText(OpenFileDialog1.FileName, System.Text.Encoding.ASCII)

            devBuff_I2CFRAM_File = Conversione_InputStringa(DevBuff_InputFile, "I2CFRAM")

            If devBuff_I2CFRAM_File.ProgramMemory IsNot Nothing Then
                DevBuff_I2CFRAM_MemoryInput = devBuff_I2CFRAM_File.ProgramMemory
                RichTextBox_I2CFRAM_InputOutput.Text = DevBuff_I2CFRAM_MemoryInput
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' FileOk is raised only when the user accepts a name, so Cancel never reaches this handler.
    ''' The late-bound sender.filename call needs Option Strict Off. The flag is never cleared here;
    ''' each save handler clears it before its dialog opens.
    ''' </summary>
    Private Sub SaveFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        If Not String.IsNullOrEmpty(sender.filename) Then F_SalvaFile = True
    End Sub

    ''' <summary>
    ''' Exports the FLASH box as INHX32 text into FLASH_MEM\HEX under a free numbered name, and
    ''' writes it only when the dialog is confirmed.
    ''' </summary>
    Private Sub SalvaToolStripButton_FLASH_Click(sender As Object, e As EventArgs) Handles SalvaToolStripButton_FLASH.Click
        '-------------------------------------------------------------------
        '-- FLASH --- BUTTON SAVE
        '-------------------------------------------------------------------
        Dim HexaLines As String
        Dim ExportLine() As String

        ' An empty box makes the click do nothing, with no message.
        If Not String.IsNullOrEmpty(RichTextBox_FLASH_InputOutput.Text) Then

            ' Edits in the box are copied into the shared buffer first. The buffer keeps them even
            ' if the save is later cancelled.
            DevBuff_FLASH_MemoryInput = RichTextBox_FLASH_InputOutput.Text
            '# Controllo se è apprezzabile come formato a 16bit

            ExportLine = Split(DevBuff_FLASH_MemoryInput, Chr(&HA))
            ' Only the first space-separated token of the first line decides the layout. For "3F
            ' 00 12" the token "3F" has length 2, so the text goes through AbsoluteMem; for "3F00
            ' 1200" the length is 4, and the text goes straight to INHX32_Export. Text that starts
            ' with a line feed gives an empty token and also skips the remap.
            ExportLine = Split(ExportLine(0), Chr(&H20))
            If Len(ExportLine(0)) = 2 Then
                Dim Upper_Block, Lower_Block As UInt32
                Dim MemBuff_1 As String
                MemBuff_1 = ""
                ' Both address boxes must hold valid hexadecimal, because "&H" is prefixed here.
                ' A bad entry shows a message and ends the handler before any dialog opens.
                Try
                    ' For example, "1FFF" becomes "&H1FFF" and converts to 8191. An empty box
                    ' gives just "&H", which fails to convert.
                    Lower_Block = CType("&H" & TextBox_FLASH_StartAddress.Text, UInt32)
                    Upper_Block = CType("&H" & TextBox_FLASH_EndAddress.Text, UInt32)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
                ' PMRangeHigh goes to AbsoluteMem as its fourth argument. The address arguments
                ' are the raw box texts, not the converted numbers.
                MemBuff_1 = CPU_Spec.PMRangeHigh ' Ultimo indirizzo di Pagina della memoria (limiti di bit parola per i dati)
                '# attribuisco il nuovo buffer codificato per 12/14/16 BITS se sono all'interno della problematica
                DevBuff_FLASH_MemoryInput = AbsoluteMem(DevBuff_FLASH_MemoryInput, TextBox_FLASH_StartAddress.Text, TextBox_FLASH_EndAddress.Text, MemBuff_1)
            End If


            '###################################################################################################################################
            HexaLines = INHX32_Export(DevBuff_FLASH_MemoryInput)
            ' An empty result from INHX32_Export skips the save entirely, with no message.
            If Not String.IsNullOrEmpty(HexaLines) Then
                Try

                    SaveFileDialog1.Tag = "FLASH"  ' Carico un tag in modo che mi salva nella cartella e file specificati 

                    SaveFileDialog1.Filter = "File (*.hex)|*.HEX"

                    ' Saved hex files go to a HEX subfolder of FLASH_MEM, separate from the folder
                    ' used by the open dialog.
                    My.Computer.FileSystem.CreateDirectory((My.Application.Info.DirectoryPath) & "\FLASH_MEM\HEX")   ' create directory if it doesn't exist
                    SaveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\FLASH_MEM\HEX"  ' Imposto una cartella di default

                    '# ricerca del file "libero"...
                    Dim i As Integer
                    Dim filename, filedef As String
                    i = 0
                    ' The base name embeds the LowRange and HighRange of the buffer, and a
                    ' numbered suffix is appended below.
                    filename = "FLASH_HEX_keyword_title_" & LowRange(DevBuff_FLASH_MemoryInput) & "_" & HighRange(DevBuff_FLASH_MemoryInput) & "_"
                    filedef = SaveFileDialog1.InitialDirectory & "\" & filename & Dec2Hex(CDbl(i), 2) & ".hex"

                    ' The counter starts at 0 and is formatted by Dec2Hex with width 2. It rises
                    ' until no file with that suffix exists: if the names ending in _00 and _01
                    ' exist and _02 does not, i ends at 2. The user can still type another name in
                    ' the dialog.
                    While My.Computer.FileSystem.FileExists(SaveFileDialog1.InitialDirectory & "\" & filename & Dec2Hex(CDbl(i), 2) & ".hex")
                        i = i + 1
                    End While

                    filename = filename & Dec2Hex(CDbl(i), 2) & ".hex"
                    SaveFileDialog1.FileName = filename

                    ' Clearing the flag first means only a confirmed dialog, through
                    ' SaveFileDialog1_FileOk, enables the write that follows.
                    F_SalvaFile = False
                    SaveFileDialog1.ShowDialog()
                    ' Append False replaces an existing file of the same name, and the text is
                    ' written as ASCII.
                    If F_SalvaFile Then My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, HexaLines, False, System.Text.Encoding.ASCII)


                Catch ex As Exception
                    ' A failure while creating the folder or writing the file ends here as a
                    ' message box.
                    MsgBox(ex.Message)
                End Try
            End If
            '###################################################################################################################################

        End If
    End Sub

    ''' <summary>
    ''' Same flow as the FLASH save, using the EEPROM box, buffer and folders. The remap limit is
    ''' CPU_Spec.DMRangeHigh instead of the program range.
    ''' </summary>
    Private Sub SalvaToolStripButton_EEPROM_Click(sender As Object, e As EventArgs) Handles SalvaToolStripButton_EEPROM.Click
        '-------------------------------------------------------------------
        '-- EEPROM --- BUTTON SAVE
        '-------------------------------------------------------------------

        Dim HexaLines As String
        Dim ExportLine() As String

        If Not String.IsNullOrEmpty(RichTextBox_EEPROM_InputOutput.Text) Then

            DevBuff_EEPROM_MemoryInput = RichTextBox_EEPROM_InputOutput.Text
            '# Controllo se è apprezzabile come formato a 16bit

            ExportLine = Split(DevBuff_EEPROM_MemoryInput, Chr(&HA))
            ExportLine = Split(ExportLine(0), Chr(&H20))
            If Len(ExportLine(0)) = 2 Then
                Dim Upper_Block, Lower_Block As UInt32
                Dim MemBuff_1 As String
                MemBuff_1 = ""
                Try
                    ' Both address boxes must hold valid hexadecimal, because "&H" is prefixed
                    ' here. A bad entry shows a message and ends the handler before any dialog
                    ' opens.
                    Lower_Block = CType("&H" & TextBox_EEPROM_StartAddress.Text, UInt32)
                    Upper_Block = CType("&H" & TextBox_EEPROM_EndAddress.Text, UInt32)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
                ' DMRangeHigh is passed as AbsoluteMem's fourth argument, next to the raw address
                ' texts.
                MemBuff_1 = CPU_Spec.DMRangeHigh ' Ultimo indirizzo di Pagina della memoria (limiti di bit parola per i dati)
                '# attribuisco il nuovo buffer codificato per 12/14/16 BITS se sono all'interno della problematica
                DevBuff_EEPROM_MemoryInput = AbsoluteMem(DevBuff_EEPROM_MemoryInput, TextBox_EEPROM_StartAddress.Text, TextBox_EEPROM_EndAddress.Text, MemBuff_1)
            End If

            '###################################################################################################################################
            HexaLines = INHX32_Export(DevBuff_EEPROM_MemoryInput)
            If Not String.IsNullOrEmpty(HexaLines) Then

                Try

                    SaveFileDialog1.Tag = "EEPROM"  ' Carico un tag in modo che mi salva nella cartella e file specificati 

                    SaveFileDialog1.Filter = "File (*.hex)|*.HEX"

                    My.Computer.FileSystem.CreateDirectory((My.Application.Info.DirectoryPath) & "\EEPROM_MEM\HEX")   ' create directory if it doesn't exist
                    SaveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\EEPROM_MEM\HEX"  ' Imposto una cartella di default

                    '# ricerca del file "libero"...
                    Dim i As Integer
                    Dim filename, filedef As String
                    i = 0
                    filename = "EEPROM_HEX_keyword_title_" & LowRange(DevBuff_EEPROM_MemoryInput) & "_" & HighRange(DevBuff_EEPROM_MemoryInput) & "_"
                    filedef = SaveFileDialog1.InitialDirectory & "\" & filename & Dec2Hex(CDbl(i), 2) & ".hex"

                    ' Same free-name search as the FLASH save: the first suffix whose file is
                    ' absent in EEPROM_MEM\HEX is chosen.
                    While My.Computer.FileSystem.FileExists(SaveFileDialog1.InitialDirectory & "\" & filename & Dec2Hex(CDbl(i), 2) & ".hex")
                        i = i + 1
                    End While

                    filename = filename & Dec2Hex(CDbl(i), 2) & ".hex"
                    SaveFileDialog1.FileName = filename

                    F_SalvaFile = False
                    SaveFileDialog1.ShowDialog()
                    ' Written only when SaveFileDialog1_FileOk set the flag. Any existing file at
                    ' the chosen path is replaced.
                    If F_SalvaFile Then My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, HexaLines, False, System.Text.Encoding.ASCII)


                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
            '###################################################################################################################################

        End If
    End Sub

    ''' <summary>
    ''' Same flow as the FLASH save, using the I2CEE box, buffer and folders. The remap limit comes
    ''' from I2CEEprom_Spec.FullRangeHigh instead of CPU_Spec.
    ''' </summary>
    Private Sub SalvaToolStripButton_I2CEE_Click(sender As Object, e As EventArgs) Handles SalvaToolStripButton_I2CEE.Click
        '-------------------------------------------------------------------
        '-- I2CEE --- BUTTON SAVE
        '-------------------------------------------------------------------
        Dim HexaLines As String
        Dim ExportLine() As String

        If Not String.IsNullOrEmpty(RichTextBox_I2CEE_InputOutput.Text) Then

            DevBuff_I2CEE_MemoryInput = RichTextBox_I2CEE_InputOutput.Text
            '# Controllo se è apprezzabile come formato a 16bit

            ExportLine = Split(DevBuff_I2CEE_MemoryInput, Chr(&HA))
            ExportLine = Split(ExportLine(0), Chr(&H20))
            If Len(ExportLine(0)) = 2 Then
                Dim Upper_Block, Lower_Block As UInt32
                Dim MemBuff_1 As String
                MemBuff_1 = ""
                Try
                    ' Both address boxes must hold valid hexadecimal. A failure shows a message
                    ' and ends the handler, leaving the buffer holding the box text unchanged.
                    Lower_Block = CType("&H" & TextBox_I2CEE_StartAddress.Text, UInt32)
                    Upper_Block = CType("&H" & TextBox_I2CEE_EndAddress.Text, UInt32)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
                ' FullRangeHigh is passed as AbsoluteMem's fourth argument, next to the raw
                ' address texts.
                MemBuff_1 = I2CEEprom_Spec.FullRangeHigh ' Ultimo indirizzo di Pagina della memoria (limiti di bit parola per i dati)
                '# attribuisco il nuovo buffer codificato per 12/14/16 BITS se sono all'interno della problematica
                DevBuff_I2CEE_MemoryInput = AbsoluteMem(DevBuff_I2CEE_MemoryInput, TextBox_I2CEE_StartAddress.Text, TextBox_I2CEE_EndAddress.Text, MemBuff_1)
            End If

            '###################################################################################################################################
            HexaLines = INHX32_Export(DevBuff_I2CEE_MemoryInput)
            If Not String.IsNullOrEmpty(HexaLines) Then
                Try

                    SaveFileDialog1.Tag = "I2CEE"  ' Carico un tag in modo che mi salva nella cartella e file specificati 

                    SaveFileDialog1.Filter = "File (*.hex)|*.HEX"

                    My.Computer.FileSystem.CreateDirectory((My.Application.Info.DirectoryPath) & "\I2CEE_MEM\HEX")   ' create directory if it doesn't exist
                    SaveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\I2CEE_MEM\HEX"  ' Imposto una cartella di default

                    '# ricerca del file "libero"...
                    Dim i As Integer
                    Dim filename, filedef As String
                    i = 0
                    filename = "I2CEE_HEX_keyword_title_" & LowRange(DevBuff_I2CEE_MemoryInput) & "_" & HighRange(DevBuff_I2CEE_MemoryInput) & "_"
                    filedef = SaveFileDialog1.InitialDirectory & "\" & filename & Dec2Hex(CDbl(i), 2) & ".hex"

                    ' Same free-name search as the other saves, run in I2CEE_MEM\HEX.
                    While My.Computer.FileSystem.FileExists(SaveFileDialog1.InitialDirectory & "\" & filename & Dec2Hex(CDbl(i), 2) & ".hex")
                        i = i + 1
                    End While

                    filename = filename & Dec2Hex(CDbl(i), 2) & ".hex"
                    SaveFileDialog1.FileName = filename

                    F_SalvaFile = False
                    SaveFileDialog1.ShowDialog()
                    ' Written only after a confirmed dialog, as ASCII, replacing any file at the
                    ' chosen path.
                    If F_SalvaFile Then My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, HexaLines, False, System.Text.Encoding.ASCII)


                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
            '###################################################################################################################################

        End If
    End Sub


End Class
