' Runs the form's main device operations: backing up device memory to the PC, updating the device
' from a loaded file and verifying it, verifying the device against the file, setting up and
' opening the serial port, and resetting the form to its starting state. Each device operation
' first disables the toolbar buttons that could start another request and stops TimerPrincipale.
' On both its success path and its failure path it re-enables those buttons and restarts the
' timer. Shared flags (F_BackupInCorso, F_Presenza_I2CEE_Device, F_Presenza_I2CEE_File,
' UpdateMode) decide which memories are touched, and the verified flags record the outcome for the
' rest of the form.
Imports System.IO.Ports
Imports System.Xml

Partial Public Class Form_Boot_18F
    Inherits System.Windows.Forms.Form

#Region "Backup Of Whole I2CEE and Program Memory (From Device To PC)"
    ''' <summary>
    ''' Returns 1 only when both memories are read, exported to HEX and packed into the XML chosen
    ''' by the user. Every other outcome returns -1, including a declined repeat. While a backup is
    ''' running (F_BackupInCorso), calling it again only sets F_Abort_Request and returns, so the
    ''' backup button acts as start or abort; the Backup_Abort image shows that state.
    ''' </summary>
    Private Function Backup_All() As Short
        Backup_All = -1

        Dim NomeDirectoryCPU, NomeDirectoryEEPROM As String
        Dim NomeFileCPU, NomeFileEEPROM As String
        Dim NomeTotaleCPU, NomeTotaleEEPROM As String

        Dim SplitVect() As String
        Dim sr4 As String, sr7 As String

        Dim MajorVersion As String
        Dim MinorVersion As String
        Dim FirmwareProductID As String
        Dim FirmwareModel As String
        Dim FirmwareVersion As String
        Dim FirmwareRevision As String
        Dim FirmwareDay, FirmwareMonth, FirmwareYear As String
        Dim EEPROMVERSION, EEPROMREVISION As String

        ' After one completed backup (F_BackupEseguito), the user must confirm before another
        ' starts; answering No leaves all state untouched.
        If F_BackupInCorso = False Then
            If F_BackupEseguito = True Then
                If MsgBox("Do you want to repeat the backup operation ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.No Then
                    Exit Function
                End If
            End If

            ' Disconnect, Go and Verify are locked and the in-progress flag is set before any
            ' device read, so a second click reaches the abort branch instead of starting a
            ' parallel operation.
            TSB_Connect.Enabled = False                 'Per ora disabilito il bottone per evitare altre richieste di connessione.
            TSMI_CPU_Disconnect.Enabled = False
            TSB_Go.Enabled = False                    'TSB_Go Disabilitato
            TSMI_CPU_Go.Enabled = False
            TSB_VerifyAll.Enabled = False
            TSMI_CPU_VerifyAll.Enabled = False
            TSB_Backup.Image = My.Resources.Backup_Abort
            F_BackupInCorso = True

            'UpdateMode è gestito all'interno della seguente funzione.
            Device_CPU_Picture.Image = My.Resources.CPU_backup_Verde
            ' The main timer stays stopped for the whole backup; both exits restart it.
            TimerPrincipale.Stop()


            'Creazione del nome del file HEX(con percorso) in cui sara esportata la memoria di programma
            NomeDirectoryCPU = ""
            NomeFileCPU = ""
            NomeTotaleCPU = ""
            NomeDirectoryEEPROM = ""
            NomeFileEEPROM = ""
            NomeTotaleEEPROM = ""
            ' Any negative result from the read or export helpers jumps to VaiAllaFine, which
            ' shows failure icons and restores the buttons; icons already switched to an OK image
            ' are replaced there.
            If ReadAll_CPU(CPU_DeviceMemory) < 0 Then GoTo VaiAllaFine

            ' NomeTotaleCPU is kept for PackXMLFile. Without an EEPROM, NomeTotaleEEPROM stays ""
            ' and is passed that way.
            NomeDirectoryCPU = My.Application.Info.DirectoryPath & "\HEX"
            NomeFileCPU = "CPU_EXPORT_HEX.hex"
            NomeTotaleCPU = NomeDirectoryCPU & "\" & NomeFileCPU
            If ExportP18HEXFile(NomeDirectoryCPU, NomeFileCPU, CPU_DeviceMemory) < 0 Then GoTo VaiAllaFine
            Device_CPU_Picture.Image = My.Resources.CPU_backupOK_Verde
            ' EEPROM read and export happen only when the device reported one. The CPU HEX is
            ' always produced first.
            If F_Presenza_I2CEE_Device = True Then      'Questo evita di eseguire inutilmente i test della EEPROM se questa non è presente.
                Device_MEM_Picture.Image = My.Resources.Memory_backup_Verde
                Device_ADD_Picture.Image = My.Resources.add3
                If ReadAll_I2CEE(I2CEE_DeviceMemory) < 0 Then GoTo VaiAllaFine

                'Creazione del nome del file HEX in cui sara esportata la memoria interna della EEPROM.
                NomeDirectoryEEPROM = My.Application.Info.DirectoryPath & "\HEX"
                NomeFileEEPROM = "I2CEE_EXPORT_HEX.hex"
                NomeTotaleEEPROM = NomeDirectoryEEPROM & "\" & NomeFileEEPROM
                If ExportP18HEXFile(NomeDirectoryEEPROM, NomeFileEEPROM, I2CEE_DeviceMemory) < 0 Then GoTo VaiAllaFine
                Device_MEM_Picture.Image = My.Resources.Memory_backupOK_Verde
            End If

            'Creo il nome di file XML in cui saranno archiviate ed associate le due memorie e relative varie info.
            sr4 = ""
            sr7 = ""
            MajorVersion = ""
            MinorVersion = ""
            FirmwareProductID = ""
            FirmwareModel = ""
            FirmwareVersion = ""
            FirmwareRevision = ""
            FirmwareDay = ""
            FirmwareMonth = ""
            FirmwareYear = ""
            EEPROMVERSION = ""
            EEPROMREVISION = ""


            ' Val followed by Format zero-pads numeric text. For example, BOOTVersion_Major "3"
            ' becomes "03" and DeviceModel "7" becomes "007". Non-numeric text gives Val 0, so it
            ' becomes "00" or "000".
            MajorVersion = Format(Val(BOOTVersion_Major), "00")
            MinorVersion = Format(Val(BOOTVersion_Minor), "00")
            FirmwareProductID = NativeProductID
            FirmwareModel = Format(Val(DeviceModel), "000")
            FirmwareVersion = Format(Val(DeviceVersion), "000")
            FirmwareRevision = Format(Val(DeviceRevision), "000")
            FirmwareDay = Format(Val(DeviceDay), "00")
            FirmwareMonth = Format(Val(DeviceMonth), "00")
            FirmwareYear = Format(Val(DeviceYear), "00")
            ' With major 1, minor 2, product "X", model 5, version 3 and revision 1, this yields
            ' "BP01_B0102_X_005_003_001_". "DM_UM_" is then always appended.
            SplitVect = {"BP01_B", MajorVersion, MinorVersion, "_", FirmwareProductID, "_", FirmwareModel, "_", FirmwareVersion, "_", FirmwareRevision, "_"}
            sr4 = String.Concat(SplitVect)

            sr4 = sr4 & "DM_"
            sr4 = sr4 & "UM_"
            ' The EEPROM part is "I2C_vv_rr_" when a device EEPROM exists, for example version 1
            ' and revision 0 give "I2C_01_00_". Otherwise it is "NOI2C_".
            If F_Presenza_I2CEE_Device = True Then      'Questo evita di eseguire inutilmente i test della EEPROM se questa non è presente.
                EEPROMVERSION = Format(Val(I2CEEVersion), "00")
                EEPROMREVISION = Format(Val(I2CEERevision), "00")
                SplitVect = {sr4, "I2C_", EEPROMVERSION, "_", EEPROMREVISION, "_"}
                sr4 = String.Concat(SplitVect)
            Else
                sr4 = sr4 & "NOI2C_"
            End If
            ' The date is written as day-month-20year. Day 5, month 7 and year 11 give
            ' "05-07-2011", and EstensioneFileXML is then appended.
            SplitVect = {sr4, FirmwareDay, "-", FirmwareMonth, "-20", FirmwareYear}
            sr4 = String.Concat(SplitVect)
            sr4 = sr4 & EstensioneFileXML
            ' Backups are grouped in one folder per firmware product ID under the startup path.
            ' CreateDirectory also builds missing parent folders and does nothing when the folder
            ' already exists.
            sr7 = System.Windows.Forms.Application.StartupPath() & "\FW_Backups\" & FirmwareProductID     '26/07/2011 - Change "\Release\" with "\FW_Backups\"

            My.Computer.FileSystem.CreateDirectory(sr7)
            SaveFileDialog1.InitialDirectory = sr7                    'Set the directory where to show the file
            SaveFileDialog1.Filter = "File XML (*" & EstensioneFileXML & ")|*" & EstensioneFileXML    'Set filter for saving file
            SaveFileDialog1.FileName = sr4

            ' NomeFileXMLOut is cleared before the dialog. If it is still empty afterwards, the
            ' backup is treated as cancelled and takes the failure path, even though the HEX files
            ' were already written.
            NomeFileXMLOut = ""
            SaveFileDialog1.ShowDialog()            'Show the dialog
            If NomeFileXMLOut <> "" Then            '## MOD 22-07-2011
                If PackXMLFile(NomeTotaleCPU, NomeTotaleEEPROM, NomeFileXMLOut) < 0 Then
                    GoTo VaiAllaFine
                End If
            Else
                GoTo VaiAllaFine
            End If

            ' On success, F_BackupEseguito is set so the next backup asks for confirmation, and
            ' Update is enabled. F_Abort_Request is left as it is on this path.
            TSB_Backup.Image = My.Resources.BackupEseguito
            TSB_Connect.Enabled = True
            TSMI_CPU_Disconnect.Enabled = True
            TSB_Go.Enabled = True                     'TSB_Go Riabilitato
            TSMI_CPU_Go.Enabled = True
            TSB_VerifyAll.Enabled = True
            TSMI_CPU_VerifyAll.Enabled = True
            F_BackupInCorso = False
            F_BackupEseguito = True
            Device_CPU_Picture.Image = My.Resources.CPU_Verde
            If F_Presenza_I2CEE_Device = True Then      'Questo evita di eseguire inutilmente i test della EEPROM se questa non è presente.
                Device_MEM_Picture.Image = My.Resources.Memory_Verde
                Device_ADD_Picture.Image = My.Resources.add3
            End If
            LB_DeviceStatus.Text = "Backup succesfully finished."
            TSB_UpdateAll.Enabled = True
            TSMI_CPU_Update.Enabled = True
            Backup_All = 1
            TimerPrincipale.Start()
        Else
            F_Abort_Request = True
        End If
        Exit Function

' On failure, F_BackupEseguito is not changed. The button image goes back to Backup_New or
' BackupEseguito depending on whether an earlier backup completed, and any pending abort request
' is cleared so it cannot affect the next operation.
VaiAllaFine:
        Device_CPU_Picture.Image = My.Resources.CPU_backupfallito_Verde
        If F_Presenza_I2CEE_Device = True Then      'Questo evita di eseguire inutilmente i test della EEPROM se questa non è presente.
            Device_MEM_Picture.Image = My.Resources.Memory_backupfallito_Verde
            Device_ADD_Picture.Image = My.Resources.add3
        End If
        LB_DeviceStatus.Text = "Backup aborted."

        If F_BackupEseguito <> True Then
            TSB_Backup.Image = My.Resources.Backup_New
        Else
            TSB_Backup.Image = My.Resources.BackupEseguito
        End If


        F_Abort_Request = False
        TSB_Connect.Enabled = True
        TSB_Go.Enabled = True                     'TSB_Go Riabilitato
        TSMI_CPU_Disconnect.Enabled = True
        TSMI_CPU_Go.Enabled = True
        TSB_VerifyAll.Enabled = True
        TSMI_CPU_VerifyAll.Enabled = True
        F_BackupInCorso = False
        TimerPrincipale.Start()
    End Function
#End Region

#Region "Update (Write + Verify) Of Whole I2CEE and Program Memory (From File To Device)"
    ''' <summary>
    ''' Writes first, then verifies. UpdateMode 3 skips the CPU, and UpdateMode 2 or 4 skip the
    ''' EEPROM. All writes finish before any verify starts. The first negative result jumps to
    ''' ProblemaRisoluzione, so later steps are not attempted.
    ''' </summary>
    Private Sub UpdateAll()
        TSB_UpdateAll.Enabled = False
        TSMI_CPU_Update.Enabled = False
        TSB_VerifyAll.Enabled = False
        TSMI_CPU_VerifyAll.Enabled = False
        TSB_Connect.Enabled = False                 'Per ora disabilito il bottone per evitare altre richieste di connessione.
        TSB_Go.Enabled = False                      'TSB_Go Disabilitato
        TSB_Backup.Enabled = False
        TimerPrincipale.Stop()

        ' F_CPU_Verified is cleared before flashing, so an interrupted write leaves the CPU marked
        ' as unverified.
        If UpdateMode <> 3 Then
            F_CPU_Verified = False
            Device_CPU_Picture.Image = My.Resources.CPU_flash_rossa
            If WriteOver_CPU(CPU_FileMemory) < 0 Then GoTo ProblemaRisoluzione
            Device_CPU_Picture.Image = My.Resources.CPU_flashOK_Verde
        End If

        ' When the loaded file has no EEPROM section, the device is treated as having no EEPROM
        ' from now on and the pictures are rearranged. Later operations, including Verify_All,
        ' then skip it.
        If Not (UpdateMode = 2) And Not (UpdateMode = 4) Then
            If F_Presenza_I2CEE_File = True Then
                'Qui dentro andrà gestita l'aggiornamento della EEPROM.
                Device_MEM_Picture.Image = My.Resources.Memory_flash_rossa
                Device_ADD_Picture.Image = My.Resources.add3
                F_I2CEE_Verified = False
                If WriteOver_I2CEE(I2CEE_FileMemory) < 0 Then GoTo ProblemaRisoluzione
                Device_MEM_Picture.Image = My.Resources.Memory_flashOK_Verde
            Else
                F_Presenza_I2CEE_Device = False
                Posiziona_Immagini()
            End If
        End If

        ' Verification runs against the same file data only after every write has completed. The
        ' verified flag is set only when VerifyAll_CPU does not return a negative value.
        If UpdateMode <> 3 Then
            Device_CPU_Picture.Image = My.Resources.CPU_view_Verde
            If VerifyAll_CPU() < 0 Then
                Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                GoTo ProblemaRisoluzione
            End If
            Device_CPU_Picture.Image = My.Resources.CPU_OK_Verde
            F_CPU_Verified = True
        End If

        If Not (UpdateMode = 2) And Not (UpdateMode = 4) Then
            If F_Presenza_I2CEE_File = True Then
                Device_MEM_Picture.Image = My.Resources.Memory_view_Verde
                If VerifyAll_I2CEE() < 0 Then
                    Device_MEM_Picture.Image = My.Resources.Memory_Error_Verde
                    GoTo ProblemaRisoluzione
                End If
                Device_MEM_Picture.Image = My.Resources.Memory_OK_Verde
                F_I2CEE_Verified = True
            End If
        End If

        ' Device data is reloaded only after a fully successful update. The failure path skips it,
        ' so the grids can show older device content.
        Load_DevData()

        TSB_UpdateAll.Enabled = True
        TSMI_CPU_Update.Enabled = True
        TSB_VerifyAll.Enabled = True
        TSMI_CPU_VerifyAll.Enabled = True
        TSB_Go.Enabled = True                     'TSB_Go Riabilitato
        TSB_Backup.Enabled = True
        TSB_Connect.Enabled = True
        LB_DeviceStatus.Text = "Update succesfully finished."
        TimerPrincipale.Start()
        Exit Sub

' The failure path re-enables the same controls as the success path. The device pictures keep
' whatever error or progress image the failing step left.
ProblemaRisoluzione:
        TSB_UpdateAll.Enabled = True
        TSMI_CPU_Update.Enabled = True
        TSB_VerifyAll.Enabled = True
        TSMI_CPU_VerifyAll.Enabled = True
        TSB_Go.Enabled = True                     'TSB_Go Riabilitato
        TSB_Backup.Enabled = True
        TSB_Connect.Enabled = True
        LB_DeviceStatus.Text = "Update operation failed."
        TimerPrincipale.Start()
        Exit Sub
    End Sub
#End Region

#Region "Full Verify Of I2CEE and Program Memory (From Device To PC)"
    ''' <summary>
    ''' Unlike UpdateAll, this does not stop at the first mismatch. The CPU is always verified. The
    ''' EEPROM is verified only when both the file and the device have one, and the status text
    ''' combines the two results.
    ''' </summary>
    Private Sub Verify_All()
        Dim CPUVerifyOk, I2CEEVerifyOk As Boolean

        CPUVerifyOk = False
        I2CEEVerifyOk = False

        ' Both verified flags are cleared up front, so any skipped or failed memory ends up marked
        ' as unverified.
        F_CPU_Verified = False
        F_I2CEE_Verified = False

        TSB_VerifyAll.Enabled = False
        TSMI_CPU_VerifyAll.Enabled = False
        TSB_UpdateAll.Enabled = False
        TSMI_CPU_Update.Enabled = False
        TSB_Connect.Enabled = False                 'Per ora disabilito il bottone per evitare altre richieste di connessione.
        TSB_Go.Enabled = False                      'TSB_Go Disabilitato
        TSB_Backup.Enabled = False
        Device_CPU_Picture.Image = My.Resources.CPU_Read_Verde
        TimerPrincipale.Stop()

        ' Only a positive return counts as a match. Zero or negative results both show the error
        ' image.
        If VerifyAll_CPU() > 0 Then
            CPUVerifyOk = True
            F_CPU_Verified = True
            Device_CPU_Picture.Image = My.Resources.CPU_OK_Verde
        Else
            Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
        End If

        ' The timer is stopped again here, although it was already stopped above.
        If F_Presenza_I2CEE_File = True And F_Presenza_I2CEE_Device = True Then
            Device_MEM_Picture.Image = My.Resources.Memory_Read_Verde
            TimerPrincipale.Stop()
            If VerifyAll_I2CEE() > 0 Then
                I2CEEVerifyOk = True
                F_I2CEE_Verified = True
                Device_MEM_Picture.Image = My.Resources.Memory_OK_Verde
            Else
                Device_MEM_Picture.Image = My.Resources.Memory_Error_Verde
            End If
        End If

        TSB_VerifyAll.Enabled = True
        TSMI_CPU_VerifyAll.Enabled = True
        TSB_UpdateAll.Enabled = True
        TSMI_CPU_Update.Enabled = True
        TSB_Go.Enabled = True                     'TSB_Go Riabilitato
        TSB_Backup.Enabled = True
        TSB_Connect.Enabled = True

        ' The operation succeeds when the CPU matched and either the EEPROM matched or the file
        ' has no EEPROM. Example: if the file has EEPROM data but the device has none, the EEPROM
        ' is skipped, I2CEEVerifyOk stays False, and the status reads failed.
        If (CPUVerifyOk = True And I2CEEVerifyOk = True) Or (CPUVerifyOk = True And F_Presenza_I2CEE_File = False) Then
            LB_DeviceStatus.Text = "Verify succesfully finished."
        Else
            LB_DeviceStatus.Text = "Verify operation failed."
        End If
        TimerPrincipale.Start()
    End Sub
#End Region

#Region "All Necessary Functions For Serial Port Management"
    ''' <summary>
    ''' Fills TSSB_PortaCom with the system's serial ports in numeric order and selects NomePorta if
    ''' it is present. Otherwise it selects the first listed port and writes that name back through
    ''' the ByRef argument. Returns -1 without touching the drop-down when there are no ports, and 1
    ''' otherwise.
    ''' </summary>
    Private Function Prep_Combo_SelCom(ByRef NomePorta As String) As Short
        Prep_Combo_SelCom = -1
        Dim ElencoPorteDaOrdinare As New SortedList
        Dim PortaPresenteInElenco As Boolean = False
        Dim Indice As Integer


        ' Capacity is set to the number of system ports and then used as the port count; zero
        ' ports end the function with -1.
        ElencoPorteDaOrdinare.Capacity = My.Computer.Ports.SerialPortNames.Count
        If ElencoPorteDaOrdinare.Capacity > 0 Then
            For Each CommPort As String In My.Computer.Ports.SerialPortNames
                ' COM ports are keyed by their number minus one, so the SortedList orders "COM2"
                ' (key 1) before "COM10" (key 9), which plain text sorting would reverse. The test
                ' matches "COM" anywhere in the name, ignoring case.
                If InStr(UCase(CommPort), "COM", CompareMethod.Text) > 0 Then       '## MOD 20-06-2009
                    ElencoPorteDaOrdinare.Add(CInt(Mid(CommPort, 4)) - 1, CommPort)

                    If CommPort = NomePorta Then            '## MOD 29-04-2008
                        TSSB_PortaCom.Text = CommPort       '## MOD 29-04-2008
                        PortaPresenteInElenco = True        '## MOD 29-04-2008
                    End If                                  '## MOD 29-04-2008
                ElseIf CommPort.StartsWith("/dev/") Then
                    ' Mono names the ports by their device files; they follow the COM ports.
                    ElencoPorteDaOrdinare.Add(100000 + ElencoPorteDaOrdinare.Count, CommPort)
                    ' The same selection check is applied to device-file names, so a saved /dev/
                    ' port name can be restored.
                    If CommPort = NomePorta Then TSSB_PortaCom.Text = CommPort : PortaPresenteInElenco = True
                End If
            Next
        Else
            Exit Function
        End If

        Prep_Combo_SelCom = 1

        ' SortedList.Values returns entries in key order, so the drop-down lists COM ports by
        ' number and then device files in the order they were found.
        TSSB_PortaCom.DropDownItems.Clear()
        Dim stringarray(ElencoPorteDaOrdinare.Count - 1) As Object
        For Indice = 0 To ElencoPorteDaOrdinare.Count - 1
            TSSB_PortaCom.DropDownItems.Add(ElencoPorteDaOrdinare.Values(Indice))
        Next

        ' If the saved port was not found, the first entry in sorted order (the lowest-numbered
        ' COM port when one exists) becomes both the displayed text and the caller's NomePorta.
        If PortaPresenteInElenco = False Then               '## MOD 29-04-2008
            MsgBox("The desired Serial Port '" & NomePorta & "' is unavailable, busy or not existing." & vbCrLf & _
                   "The first available port is now selected.", MsgBoxStyle.Exclamation)
            TSSB_PortaCom.Text = TSSB_PortaCom.DropDownItems(0).Text
            NomePorta = TSSB_PortaCom.Text
        End If                                              '## MOD 29-04-2008
    End Function

    ''' <summary>
    ''' Always returns 1. Only the six listed rates are accepted. Any other value, such as "4800" or
    ''' "", shows a warning and sets both the drop-down and the caller's SpeedPorta to "9600".
    ''' </summary>
    Private Function Prep_Combo_SelBitrate(ByRef SpeedPorta As String) As Short
        Prep_Combo_SelBitrate = -1
        Dim BitratePresenteInElenco As Boolean = False

        TSSB_SpeedCom.DropDownItems.Clear()
        TSSB_SpeedCom.Text = ""
        TSSB_SpeedCom.DropDownItems.Add("9600")
        TSSB_SpeedCom.DropDownItems.Add("19200")
        TSSB_SpeedCom.DropDownItems.Add("38400")
        TSSB_SpeedCom.DropDownItems.Add("57600")
        TSSB_SpeedCom.DropDownItems.Add("115200")
        TSSB_SpeedCom.DropDownItems.Add("230400")

        Select Case SpeedPorta
            Case "9600"
                TSSB_SpeedCom.Text = SpeedPorta
            Case "19200"
                TSSB_SpeedCom.Text = SpeedPorta
            Case "38400"
                TSSB_SpeedCom.Text = SpeedPorta
            Case "57600"
                TSSB_SpeedCom.Text = SpeedPorta
            Case "115200"
                TSSB_SpeedCom.Text = SpeedPorta
            Case "230400"
                TSSB_SpeedCom.Text = SpeedPorta
            Case Else
                MsgBox("The desired bitrate is invalid or not specified." & vbCrLf & "The minimum speed (9600bps) is now selected.", MsgBoxStyle.Exclamation)
                TSSB_SpeedCom.Text = "9600"
                SpeedPorta = TSSB_SpeedCom.Text
        End Select
        Prep_Combo_SelBitrate = 1
    End Function

    ''' <summary>
    ''' Returns 1 when the port is open after Open. A port that is busy or missing makes
    ''' SerialPort.Open throw, so such failures reach the caller as exceptions rather than -1.
    ''' </summary>
    Public Function OpenCom(ByVal CommPort As String, ByVal Bitrate As String, ByVal ReadTimeOut As String) As Short
        OpenCom = -1
        ' Only name, speed and read timeout are set here. The framing comes from CreaPortaSeriale,
        ' which must have created _serialPort first. Val turns non-numeric text into 0, so a bad
        ' bitrate or timeout becomes 0 before the CInt conversion.
        _serialPort.PortName = CommPort
        _serialPort.BaudRate = CInt(Val(Bitrate))
        _serialPort.ReadTimeout = CInt(Val(ReadTimeOut))
        _serialPort.Open()
        If _serialPort.IsOpen = True Then
            OpenCom = 1
        End If
    End Function

    ''' <summary>
    ''' Builds the single shared port used by OpenCom and Disponi_Tutto with 8 data bits, no parity,
    ''' one stop bit and no handshake, and with RTS and DTR asserted. It must run before either of
    ''' those methods, because both use _serialPort directly.
    ''' </summary>
    Private Sub CreaPortaSeriale()
        _serialPort = New SerialPort
        _serialPort.Parity = Parity.None
        _serialPort.DataBits = 8
        _serialPort.StopBits = StopBits.One
        _serialPort.Handshake = Handshake.None
        ' DiscardNull False keeps 0x00 bytes in received data, so zero bytes in memory dumps are
        ' not dropped. Type.GetType("Mono.Runtime") returns Nothing outside Mono, so the setting
        ' is applied only there.
        If Type.GetType("Mono.Runtime") Is Nothing Then _serialPort.DiscardNull = False
        _serialPort.RtsEnable = True
        _serialPort.DtrEnable = True
    End Sub
#End Region

#Region "All Necessary Functions Setting Right Position Of All Necessary Controls"

    ''' <summary>
    ''' Resets the form to a disconnected state with no document loaded. It clears the shared flags
    ''' and memory buffers, hides the device toolbar and status items, rebuilds both grids, closes
    ''' the port and sets the timer intervals. Icons and buttons are set to the values the connect
    ''' and open steps expect to find.
    ''' </summary>
    Private Sub Disponi_Tutto()
        NomeFileXML = ""
        XmlFileDoc = New XmlDocument
        BOOTVersion_Major = ""
        BOOTVersion_Minor = ""
        CommPort = ""
        Bitrate = ""
        ReadTimeOut = ""
        CPU_Spec = Nothing
        Vettori_BOOT = Nothing
        Vettori_I2CEE = Nothing
        ' ReDim (0) leaves each buffer as a one-element array rather than Nothing.
        ReDim CPU_FileMemory(0)
        ReDim CPU_DeviceMemory(0)
        ReDim I2CEE_FileMemory(0)
        ReDim I2CEE_DeviceMemory(0)
        F_Presenza_DataMemory = False
        F_Presenza_UserMemory = False
        F_Presenza_I2CEE_File = False
        F_Presenza_I2CEE_Device = False
        F_I2CEE_Error = False
        F_I2CEE_Verified = False
        F_CPU_Verified = False
        F_Abort_Request = False
        UpdateMode = 0
        F_BackupEseguito = False
        F_BackupInCorso = False

        ToolStripFile.Visible = False
        TSB_Open.Text = "Open XML File"
        TSB_Open.Image = My.Resources.folder_out
        TSB_Open.Enabled = True
        TSB_UpdateAll.Text = "Update"
        TSB_UpdateAll.Image = My.Resources.flash
        TSB_UpdateAll.Enabled = False
        ToolStripDevice.Visible = False

        TSB_Connect.Visible = False
        TSB_Connect.Text = "Connect Device"
        TSB_Connect.Image = My.Resources.cpu_connection
        TSB_Connect.BackColor = Color.Transparent
        TSB_Backup.Image = My.Resources.Backup
        TSB_Backup.Enabled = False
        TSB_Go.Image = My.Resources.Bandiera_a_scacchi
        TSB_Go.Enabled = False
        TSB_VerifyAll.Image = My.Resources.Confronta
        TSB_VerifyAll.Enabled = False
        TSSB_PortaCom.Visible = False
        TSSB_PortaCom.Enabled = True
        TSSB_SpeedCom.Visible = False
        TSSB_SpeedCom.Enabled = True
        TSSB_PortaCom.DropDownItems.Clear()
        TSSB_PortaCom.Text = ""
        TSSB_Led_TX.Visible = False
        TSSB_Led_TX.BackColor = Color.Olive
        TSSB_Led_RX.Visible = False
        TSSB_Led_RX.BackColor = Color.DarkGreen
        TSSB_Led_ERR.Visible = False
        TSSB_Led_ERR.BackColor = Color.DarkRed
        TSSB_Bar.Visible = False
        TSSB_Bar.Image = My.Resources.activityanimation_200
        TSMI_CPU_VerifyAll.Enabled = False
        TSMI_CPU_Update.Enabled = False
        TSMI_CPU_Disconnect.Enabled = False
        TSMI_CPU_Go.Enabled = False
        TSMI_CPU_Backup.Enabled = False


        Text_NomeFile.Text = ""
        Text_NomeFile.Visible = True
        Text_NomeFile.BackColor = System.Drawing.SystemColors.Control

        ' Each grid is disposed and replaced by a new one set up by Setup_DataGridView (1 for the
        ' file grid, 2 for the device grid). The file grid goes in the left split pane and the
        ' device grid in the right.
        DGrid_File.Dispose()
        DGrid_File = New DataGridView
        Setup_DataGridView(DGrid_File, 1)

        DGrid_Device.Dispose()
        DGrid_Device = New DataGridView
        Setup_DataGridView(DGrid_Device, 2)

        SplitContainer1.Panel1.Controls.Add(DGrid_File)
        SplitContainer1.Panel2.Controls.Add(DGrid_Device)

        DGrid_File.Visible = False
        DGrid_File.Enabled = False
        DGrid_Device.Visible = False
        DGrid_Device.Enabled = False

        Device_CPU_Picture.Image = My.Resources.cpu
        Device_CPU_Picture.Enabled = False
        Device_ADD_Picture.Image = My.Resources.add3
        Device_MEM_Picture.Image = My.Resources.Memory

        Posiziona_Immagini()

        File_PictureBox.Image = My.Resources.document_plain
        File_PictureBox.Enabled = True                        '## MOD 27-06-2011
        LB_FileStatus.Text = "No document."
        LB_FileStatus.BackColor = Color.Transparent
        LB_DeviceStatus.Text = "Device disconnected."
        PROGBAR_Device.Visible = False

        ' Closes the port only if it is open, so a reset with no connection does not fail.
        ' _serialPort must already exist.
        If _serialPort.IsOpen Then _serialPort.Close()
        F_Richiesta_Connessione = False
        TimerPrincipale.Stop()
        ' Intervals are in milliseconds: 250 for the main timer, 500 for the connection-image
        ' timer and 50 for the RX LED timer. The RX LED timer is only given its interval here and
        ' is not stopped.
        TimerPrincipale.Interval = 250
        TimerImmaginiConnessione.Stop()
        TimerImmaginiConnessione.Interval = 500
        TimerLedOff_Rx.Interval = 50
        ToolStripFile.Select()
    End Sub
#End Region
End Class
