' Reads the connected device's identity and build data through its bootloader and checks them
' against the upgrade file before an update is allowed. Load_DevData walks the XML-described
' entries in Vettori_BOOT and Vettori_I2CEE, reading each device value and pairing it with the
' file's value in DeviceApplicationData. It then checks the CPU code, the bootloader version and
' the product code; the first failure stops it with an error. When those pass, it fills
' DGrid_Device row by row with serial number, manufacturer, model, version, revision, build date
' and extended-memory status, colouring the matching rows of DGrid_File and asking the user to
' confirm differences in model, version or older revision. The result is 1 when the grid is
' complete, 2 for the early exit after the compatibility check, and -1 otherwise.
Imports BOOT_18F.DichiarazioniPubbliche
Imports Skinner


Partial Public Class Form_Boot_18F
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts at -1. Every Exit Try, every error branch of the CPU, boot and product checks, and
    ''' any exception continue after End Try, where the connection flags are cleared. Only the
    ''' result-2 and result-1 paths leave through Exit Function and skip that reset.
    ''' </summary>
    Private Function Load_DevData() As Int16

        Load_DevData = -1
        Try
            Dim Length_Info, Length_Col0 As Int16
            Dim F_Version_Ready, F_Revision_Ready As Boolean
            Dim MEM_Prod_ID, MEM_Ver, MEM_Rev, MEM_Date As String
            ' CPU_ID is not a CPU identifier here: it counts the rows added to DGrid_Device and is
            ' used as the index of each new row.
            Dim CPU_ID As Byte
            Dim BootVersion_Real As DichiarazioniPubbliche.BootVersion
            Dim NewDate As Date

            Dim ValCPU, ValCPU_File, ValCPU_App As String
            Dim ValModel As String
            Dim ValVersion, ValVersion_File, ValVersion_Dev As String
            Dim ValRevision_File, ValRevision_Dev As String


            ' Reset before the grid is rebuilt, so CPU_ID points at row 0 once
            ' DGrid_Device.Rows.Clear runs below.
            CPU_ID = 0
            ValCPU = ""
            ValModel = ""
            ValVersion = ""

            ' Gives the device image buffer the same upper bound as CPU_FileMemory; if
            ' CPU_FileMemory has not been allocated, reading its Length throws and the Catch shows
            ' the message.
            ReDim CPU_DeviceMemory(CPU_FileMemory.Length - 1)


            ' Clears highlight colours left on DGrid_File by a previous check, so only mismatches
            ' found in this pass are shown.
            For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = SystemColors.Window
                DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = SystemColors.Window
            Next

            ' Starts as True; an out-of-range model, version, revision or date, or an
            ' extended-memory problem, sets it False later, which changes the extended-memory rows
            ' and skips the memory product check.
            F_App_Device_Valida = True
            Device_CPU_Picture.Image = My.Resources.CPU_view_Verde
            LB_DeviceStatus.Text = "Device check..."
            ' Lets the form repaint the status label and icon before the device reads below.
            My.Application.DoEvents()
            DGrid_Device.Rows.Clear()

            ' Stopped so no Tick is raised while the device is read; only the result-1 path starts
            ' it again.
            TimerPrincipale.Stop()

            'Legge la Versione del Bootloader
            BootVersion_Real = ReadVersion()

            ' The boot version parts are kept as strings and compared as strings against
            ' BOOTVersion_Major and BOOTVersion_Minor further down.
            DeviceApplicationData.DeviceBootMajor = BootVersion_Real.BootVersion_Major
            DeviceApplicationData.DeviceBootMinor = BootVersion_Real.BootVersion_Minor

            ' Each entry's NomeNodo_XML selects the field it fills: the device value comes from a
            ' read that uses the entry's a() parameters, while Valore supplies the file's value
            ' for the same item. If two entries share a node name, the later one wins.
            For Index As Int32 = 0 To Vettori_BOOT.Length - 1
                If Vettori_BOOT(Index).NomeNodo_XML = "TrueDeviceID" Then
                    ' The device CPU code comes from ReadDeviceID, which gets only the first
                    ' parameter of the entry.
                    DeviceApplicationData.TrueDeviceCPUCode = ReadDeviceID(Vettori_BOOT(Index).a(0).Valore)
                End If

                If Vettori_BOOT(Index).NomeNodo_XML = "ApplicationDeviceID" Then
                    DeviceApplicationData.AppDeviceCPUCode = Vettori_BOOT(Index).Valore
                End If

                ' NativeProductID is read from the device, while CurrentProductID is the file's
                ' value; both are compared below.
                If Vettori_BOOT(Index).NomeNodo_XML = "NativeProductID" Then DeviceApplicationData.NativeProductID = ReadDECValue_Device(Vettori_BOOT(Index).a(0).Valore, Vettori_BOOT(Index).a(1).Valore, Vettori_BOOT(Index).a(2).Valore)
                If Vettori_BOOT(Index).NomeNodo_XML = "CurrentProductID" Then DeviceApplicationData.CurrentProductID = Vettori_BOOT(Index).Valore

                If Vettori_BOOT(Index).NomeNodo_XML = "SerialNumber" Then DeviceApplicationData.DeviceSerialNumber = ReadDECValue_Device(Vettori_BOOT(Index).a(0).Valore, Vettori_BOOT(Index).a(1).Valore, Vettori_BOOT(Index).a(2).Valore)
                If Vettori_BOOT(Index).NomeNodo_XML = "ManufID" Then DeviceApplicationData.DeviceManufID = ReadDECValue_Device(Vettori_BOOT(Index).a(0).Valore, Vettori_BOOT(Index).a(1).Valore, Vettori_BOOT(Index).a(2).Valore)

                ' For Model, Version and Revision both sides are stored: Device* from the device
                ' read and App* from the file entry, so each pair can be compared later.
                If Vettori_BOOT(Index).NomeNodo_XML = "Model" Then
                    DeviceApplicationData.DeviceModel = ReadDECValue_Device(Vettori_BOOT(Index).a(0).Valore, Vettori_BOOT(Index).a(1).Valore, Vettori_BOOT(Index).a(2).Valore)
                    DeviceApplicationData.AppModel = Vettori_BOOT(Index).Valore
                End If

                If Vettori_BOOT(Index).NomeNodo_XML = "Version" Then
                    DeviceApplicationData.DeviceVersion = ReadDECValue_Device(Vettori_BOOT(Index).a(0).Valore, Vettori_BOOT(Index).a(1).Valore, Vettori_BOOT(Index).a(2).Valore)
                    DeviceApplicationData.AppVersion = Vettori_BOOT(Index).Valore
                End If

                If Vettori_BOOT(Index).NomeNodo_XML = "Revision" Then
                    DeviceApplicationData.DeviceRevision = ReadDECValue_Device(Vettori_BOOT(Index).a(0).Valore, Vettori_BOOT(Index).a(1).Valore, Vettori_BOOT(Index).a(2).Valore)
                    DeviceApplicationData.AppRevision = Vettori_BOOT(Index).Valore
                End If

                ' Day, month and year of the build are read as separate values and combined into a
                ' date only when the grid is filled.
                If Vettori_BOOT(Index).NomeNodo_XML = "DayOfBuild" Then DeviceApplicationData.DeviceDay = ReadDECValue_Device(Vettori_BOOT(Index).a(0).Valore, Vettori_BOOT(Index).a(1).Valore, Vettori_BOOT(Index).a(2).Valore)
                If Vettori_BOOT(Index).NomeNodo_XML = "MonthOfBuild" Then DeviceApplicationData.DeviceMonth = ReadDECValue_Device(Vettori_BOOT(Index).a(0).Valore, Vettori_BOOT(Index).a(1).Valore, Vettori_BOOT(Index).a(2).Valore)
                If Vettori_BOOT(Index).NomeNodo_XML = "YearOfBuild" Then DeviceApplicationData.DeviceYear = ReadDECValue_Device(Vettori_BOOT(Index).a(0).Valore, Vettori_BOOT(Index).a(1).Valore, Vettori_BOOT(Index).a(2).Valore)

                ' I2CEESize, read from the device, decides below whether the extended-memory
                ' entries are read at all.
                If Vettori_BOOT(Index).NomeNodo_XML = "I2CEESize" Then DeviceApplicationData.I2CEESize = ReadDECValue_Device(Vettori_BOOT(Index).a(0).Valore, Vettori_BOOT(Index).a(1).Valore, Vettori_BOOT(Index).a(2).Valore)

            Next

            ' Val of an empty or non-numeric string is 0, so a missing size skips this loop and
            ' leaves I2CEEProdID, I2CEEVersion and I2CEERevision as they were.
            If Not (String.IsNullOrEmpty(DeviceApplicationData.I2CEESize)) Then
                If Val(DeviceApplicationData.I2CEESize) > 0 Then
                    For Index As Int32 = 0 To Vettori_I2CEE.Count - 1
                        If Vettori_I2CEE(Index).NomeNodo_XML = "RefProductID" Then DeviceApplicationData.I2CEEProdID = ReadDECValue_I2CEE(Vettori_I2CEE(Index).a(0).Valore, Vettori_I2CEE(Index).a(1).Valore, Vettori_I2CEE(Index).a(2).Valore)
                        If Vettori_I2CEE(Index).NomeNodo_XML = "EEVersion" Then DeviceApplicationData.I2CEEVersion = ReadDECValue_I2CEE(Vettori_I2CEE(Index).a(0).Valore, Vettori_I2CEE(Index).a(1).Valore, Vettori_I2CEE(Index).a(2).Valore)
                        If Vettori_I2CEE(Index).NomeNodo_XML = "EERevision" Then DeviceApplicationData.I2CEERevision = ReadDECValue_I2CEE(Vettori_I2CEE(Index).a(0).Valore, Vettori_I2CEE(Index).a(1).Valore, Vettori_I2CEE(Index).a(2).Valore)
                    Next
                End If
            End If

            ' CheckAndExit is kept in a form-level field; a testcode that is not Nothing leads to
            ' a second version read.
            CheckAndExit = Compatibility.CompatibilityCheck(DeviceApplicationData)

            If Not (CheckAndExit.testcode Is Nothing) Then
                Dim VersionReal As BootVersion
                VersionReal = ReadVersion_2()
                ' Only when both parts come back non-empty does the function return 2 at once,
                ' leaving the connection flags set and TimerPrincipale stopped; otherwise the
                ' normal checks continue.
                If VersionReal.BootVersion_Major <> "" And VersionReal.BootVersion_Minor <> "" Then
                    Load_DevData = 2
                    Exit Function
                End If
            End If

            ' From here ValCPU_File and ValCPU_App are reused for several different pairs. At this
            ' point ValCPU_File holds the CPU code read from the device and ValCPU_App holds the
            ' code from the file entry.
            ValCPU_File = DeviceApplicationData.TrueDeviceCPUCode
            ValCPU_App = DeviceApplicationData.AppDeviceCPUCode

            ' The checks run in order and the first failure wins: missing device CPU code, missing
            ' file CPU code, different CPU, then different bootloader version. Each failure falls
            ' through to End Try, so the result stays -1.
            If ValCPU_File = "" Then
                LB_DeviceStatus.Text = "Device Error."
                Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                MsgBox("Cpu ID not detected.", vbCritical)
            ElseIf ValCPU_App = "" Then
                LB_DeviceStatus.Text = "Device Error."
                Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                MsgBox("Missing Cpu ID.", vbCritical)
            ElseIf ValCPU_File <> ValCPU_App Then
                LB_DeviceStatus.Text = "Device Error."
                Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                ' Marks the "CPU" row of the file grid red; the search stops at the first row
                ' whose label matches.
                For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                    If DGrid_File.Item("AppInfo_Text", IndexG).Value = "CPU" Then
                        DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = Color.Red
                        DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = Color.Red
                        Exit For
                    End If
                Next
                MsgBox("The connected device is wrong. The CPU isn't " & CPU_Spec.CpuName, vbCritical)
            ElseIf (DeviceApplicationData.DeviceBootMajor <> BOOTVersion_Major) Or (DeviceApplicationData.DeviceBootMinor <> BOOTVersion_Minor) Then
                LB_DeviceStatus.Text = "Device Error."
                Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                ' The two variables now hold the device boot version for the message: major "3"
                ' and minor "1" become "03" and "01", shown as Device=03.01.
                ValCPU_File = Format(Val(DeviceApplicationData.DeviceBootMajor), "00")
                ValCPU_App = Format(Val(DeviceApplicationData.DeviceBootMinor), "00")
                For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                    If DGrid_File.Item("AppInfo_Text", IndexG).Value = "BOOT Version" Then
                        DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = Color.Red
                        DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = Color.Red
                        Exit For
                    End If
                Next
                MsgBox("Bootloader version is different (Device=" & ValCPU_File & "." & ValCPU_App & "). Use another upgrade file.", vbCritical)
            Else
                ' ValCPU_File now holds the file's CurrentProductID and ValCPU_App the product ID
                ' read from the device.
                ValCPU_File = DeviceApplicationData.CurrentProductID
                ValCPU_App = DeviceApplicationData.NativeProductID
                ' The device's product ID is kept in NativeProductID because it is shown as
                ' "Hardware design" and is later compared with the extended memory's product ID.
                NativeProductID = ValCPU_App
                If ValCPU_File = "" Then
                    LB_DeviceStatus.Text = "Device Error."
                    Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                    MsgBox("Product Code not detected.", vbCritical)
                ElseIf ValCPU_App = "" Then
                    LB_DeviceStatus.Text = "Device Error."
                    Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                    MsgBox("Device Product Code not detected.", vbCritical)
                ElseIf ValCPU_File <> ValCPU_App Then
                    LB_DeviceStatus.Text = "Device Error."
                    Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                    For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                        If DGrid_File.Item("AppInfo_Text", IndexG).Value = "Product Code" Then
                            DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = Color.Red
                            DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = Color.Red
                            Exit For
                        End If
                    Next
                    MsgBox("Product Code wrong. The connected device isn't designed for the <" & ValCPU_File & "> application.", vbCritical)
                Else


                    Dim F_Model_Ready As Boolean


                    ' Every blocking check has passed; the device grid is filled from here on.
                    DGrid_Device.Columns("AppInfo_Text").HeaderText = "DeviceInfo"
                    DGrid_Device.Visible = True

                    ValCPU_File = DeviceApplicationData.DeviceSerialNumber
                    ' This one serial value is shown as N/A instead of as a number.
                    If ValCPU_File = "4294967295" Then ValCPU_File = "N/A"
                    ' Each Rows.Add below is followed by CPU_ID += 1, so the new row's index is
                    ' CPU_ID before the increment.
                    DGrid_Device.Rows.Add()
                    DGrid_Device.Item("AppInfo_Text", CPU_ID).Value = "Serial Number"
                    DGrid_Device.Item("AppInfo_Text", CPU_ID).Selected = False
                    DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = ValCPU_File
                    CPU_ID += 1

                    ValCPU_File = DeviceApplicationData.DeviceManufID
                    ' Manufacturer codes 0 and 1 are replaced by display names; any other code is
                    ' shown as read.
                    If ValCPU_File = "0" Then ValCPU_File = "Nexatron"
                    If ValCPU_File = "1" Then ValCPU_File = "M. Ferri"
                    DGrid_Device.Rows.Add()
                    DGrid_Device.Item("AppInfo_Text", CPU_ID).Value = "Manufacturer"
                    DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = ValCPU_File
                    CPU_ID += 1

                    DGrid_Device.Rows.Add()
                    DGrid_Device.Item("AppInfo_Text", CPU_ID).Value = "Hardware design"
                    DGrid_Device.Item("AppInfo_Text", CPU_ID).Selected = False
                    DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = NativeProductID
                    CPU_ID += 1

                    ' ValCPU_File is the model from the file entry and ValCPU_App the model read
                    ' from the device; DeviceModel keeps the device value in a form-level field.
                    ValCPU_File = DeviceApplicationData.AppModel
                    ValCPU_App = DeviceApplicationData.DeviceModel
                    DeviceModel = ValCPU_App


                    ' F_Model_Ready becomes True only when the file and device models are equal;
                    ' the version and revision comparisons further down depend on it.
                    F_Model_Ready = False

                    ' A missing model on either side is a hard error. Exit Try goes to the flag
                    ' reset with result -1, and the rows already added stay in the grid.
                    If ValCPU_File = "" Then
                        LB_DeviceStatus.Text = "Device Error."
                        Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                        MsgBox("The Model of the application is undefined.", vbCritical)
                        Exit Try
                    ElseIf ValCPU_App = "" Then
                        LB_DeviceStatus.Text = "Device Error."
                        Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                        MsgBox("The Model of the application of the device is undefined.", vbCritical)
                        Exit Try
                    Else


                        DGrid_Device.Rows.Add()
                        DGrid_Device.Item("AppInfo_Text", CPU_ID).Value = "Model"
                        ' Values above 99 cannot be shown in two digits and mark the device data
                        ' invalid; otherwise the number is zero-padded, so "7" becomes "07". Val
                        ' of a non-numeric string is 0, which is shown as "00".
                        If Val(ValCPU_App) > 99 Then
                            F_App_Device_Valida = False
                            DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = "INVALID"
                        Else
                            DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = Format(Val(ValCPU_App), "00")
                        End If
                        CPU_ID += 1
                        ' Sets the grid height to the total height of its visible rows plus the
                        ' header, so every row added so far shows without scrolling; this is
                        ' repeated after each later row group.
                        Length_Info = DGrid_Device.Rows.GetRowsHeight(DataGridViewElementStates.Visible)
                        Length_Col0 = DGrid_Device.ColumnHeadersHeight
                        DGrid_Device.Height = Length_Info + Length_Col0


                        ' Different models give a warning, not an error: the file and device Model
                        ' rows turn orange-red and the user decides. No restores the file row
                        ' colour and exits with result -1; Yes continues with F_Model_Ready still
                        ' False.
                        If ValCPU_File <> ValCPU_App Then
                            F_Model_Ready = False
                            LB_DeviceStatus.Text = "Device Warning."
                            Device_CPU_Picture.Image = My.Resources.CPU_warning_Verde
                            For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                                If DGrid_File.Item("AppInfo_Text", IndexG).Value = "Model" Then
                                    DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = Color.OrangeRed
                                    DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = Color.OrangeRed
                                    Exit For
                                End If
                            Next
                            'Colora solo l'ultima riga (Model) per differenziarla dalle altre
                            DGrid_Device.Item("AppInfo_Text", CPU_ID - 1).Style.BackColor = Color.OrangeRed
                            DGrid_Device.Item("AppInfo_Value", CPU_ID - 1).Style.BackColor = Color.OrangeRed
                            If MsgBox("                 *** Warning !!! ***             " & vbCrLf & _
            "Model of the application in the device is different (" & ValCPU_App & ")." & vbCrLf & _
            "The Hardware probably does not support the new features," & vbCrLf & _
            "so this can cause SERIOUS DAMAGE to the device." & vbCrLf & _
            "Are you sure you want to continue ?", vbCritical + vbYesNo + vbQuestion) = vbNo Then
                                For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                                    If DGrid_File.Item("AppInfo_Text", IndexG).Value = "Model" Then
                                        DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = SystemColors.Window
                                        DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = SystemColors.Window
                                        Exit For
                                    End If
                                Next
                                Exit Try
                            End If
                        Else
                            F_Model_Ready = True
                        End If
                    End If

                    'Aggiorno la Versione
                    ValVersion_File = DeviceApplicationData.AppVersion
                    ValVersion_Dev = DeviceApplicationData.DeviceVersion
                    DeviceVersion = ValVersion_Dev

                    F_Version_Ready = False

                    ' As with the model, an empty version on either side ends with result -1. The
                    ' device version is still shown even when it will not be compared.
                    If ValVersion_File = "" Then
                        LB_DeviceStatus.Text = "Device Error."
                        Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                        MsgBox("The Version of the application is undefined.", vbCritical)
                        Exit Try
                    ElseIf ValVersion_Dev = "" Then
                        LB_DeviceStatus.Text = "Device Error."
                        Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                        MsgBox("The Version of the application of the device is undefined", vbCritical)
                        Exit Try

                    Else

                        DGrid_Device.Rows.Add()
                        DGrid_Device.Item("AppInfo_Text", CPU_ID).Value = "Version"
                        If Val(ValVersion_Dev) > 99 Then
                            F_App_Device_Valida = False
                            DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = "INVALID"
                        Else
                            DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = Format(Val(ValVersion_Dev), "00")
                        End If
                        CPU_ID += 1
                        Length_Info = DGrid_Device.Rows.GetRowsHeight(DataGridViewElementStates.Visible)
                        Length_Col0 = DGrid_Device.ColumnHeadersHeight
                        DGrid_Device.Height = Length_Info + Length_Col0

                        '*************************************************************************************
                        ' Visualizzazione Avisi
                        '************************************************************************************* 

                        If F_Model_Ready = True Then
                            ' Versions are compared only after the models matched, and the
                            ' comparison is on strings, so any difference, higher or lower, gives
                            ' the same gold warning and question.
                            If ValVersion_File <> ValVersion_Dev Then
                                F_Version_Ready = False
                                Device_CPU_Picture.Image = My.Resources.CPU_warning_Verde
                                For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                                    If DGrid_File.Item("AppInfo_Text", IndexG).Value = "Version" Then
                                        DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = Color.Gold
                                        DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = Color.Gold
                                        Exit For
                                    End If
                                Next

                                'Colora solo l'ultima riga (Version) per differenziarla dalle altre
                                DGrid_Device.Item("AppInfo_Text", CPU_ID - 1).Style.BackColor = Color.Gold
                                DGrid_Device.Item("AppInfo_Value", CPU_ID - 1).Style.BackColor = Color.Gold

                                ' No restores the file row colour and exits with result -1; Yes
                                ' continues with F_Version_Ready False, which greys the revision
                                ' rows below.
                                If MsgBox("                       *** Warning ***             " & vbCrLf & _
                                    "The Version of the application in the device is different (" & ValVersion_Dev & ")." & vbCrLf & _
                                    "The behavior of the device will be different from the current one," & vbCrLf & _
                                    "so is may experience hardware failures or unexpected behavior." & vbCrLf & _
                                    "Are you sure you want to continue ?", vbCritical + vbYesNo + vbQuestion) = vbNo Then
                                    For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                                        If DGrid_File.Item("AppInfo_Text", IndexG).Value = "Version" Then
                                            DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = SystemColors.Window
                                            DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = SystemColors.Window
                                            Exit For
                                        End If
                                    Next
                                    Exit Try
                                End If
                            Else
                                F_Version_Ready = True
                            End If
                        Else
                            F_Version_Ready = False
                            'Coloro la riga "Versione" con un colore grigio per differenziarla dalle altre
                            'perchè non è possibile fare il confronto (Model_File e Model_App sono diversi)
                            For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                                If DGrid_File.Item("AppInfo_Text", IndexG).Value = "Version" Then
                                    DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = Color.LightGray
                                    DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = Color.LightGray
                                    Exit For
                                End If
                            Next

                            'Colora solo l'ultima riga (Version) per differenziarla dalle altre
                            DGrid_Device.Item("AppInfo_Text", CPU_ID - 1).Style.BackColor = Color.LightGray
                            DGrid_Device.Item("AppInfo_Value", CPU_ID - 1).Style.BackColor = Color.LightGray
                        End If
                    End If

                    'Aggiorno la Revision
                    ValRevision_File = DeviceApplicationData.AppRevision
                    ValRevision_Dev = DeviceApplicationData.DeviceRevision
                    DeviceRevision = ValRevision_Dev

                    F_Revision_Ready = False

                    ' An empty revision on either side is a hard error, in the same way as for
                    ' model and version.
                    If ValRevision_File = "" Then
                        LB_DeviceStatus.Text = "Device Error."
                        Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                        MsgBox("The Revision of the application is undefined.", vbCritical)
                        Exit Try
                    ElseIf ValRevision_Dev = "" Then
                        LB_DeviceStatus.Text = "Device Error."
                        Device_CPU_Picture.Image = My.Resources.CPU_error_Verde
                        MsgBox("The Revision of the application of the device is undefined", vbCritical)
                        Exit Try
                    Else

                        DGrid_Device.Rows.Add()
                        DGrid_Device.Item("AppInfo_Text", CPU_ID).Value = "Revision"
                        If Val(ValRevision_Dev) > 99 Then
                            F_App_Device_Valida = False
                            DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = "INVALID"
                        Else
                            DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = Format(Val(ValRevision_Dev), "00")
                        End If
                        CPU_ID += 1
                        Length_Info = DGrid_Device.Rows.GetRowsHeight(DataGridViewElementStates.Visible)
                        Length_Col0 = DGrid_Device.ColumnHeadersHeight
                        DGrid_Device.Height = Length_Info + Length_Col0

                        '*************************************************************************************
                        ' Visualizzazione Avisi
                        '************************************************************************************* 
                        If F_Model_Ready = True And F_Version_Ready = True Then
                            ' The revision is compared only when both model and version matched.
                            ' The older-than test is numeric, so file "3" against device "10"
                            ' counts as older. No restores the colour and exits with result -1.
                            If Val(ValRevision_File) < Val(ValRevision_Dev) Then
                                F_Revision_Ready = False
                                For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                                    If DGrid_File.Item("AppInfo_Text", IndexG).Value = "Revision" Then
                                        DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = Color.DarkSeaGreen
                                        DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = Color.DarkSeaGreen
                                        Exit For
                                    End If
                                Next

                                'Colora solo l'ultima riga (Revision) per differenziarla dalle altre
                                DGrid_Device.Item("AppInfo_Text", CPU_ID - 1).Style.BackColor = Color.DarkSeaGreen
                                DGrid_Device.Item("AppInfo_Value", CPU_ID - 1).Style.BackColor = Color.DarkSeaGreen

                                If MsgBox("The upgrade file is older than that installed in the device (Revision=" & Format(Val(ValRevision_File), "00") & ")." & vbCrLf & _
                                    "You want to return to previous review ?", vbInformation + vbYesNo) = vbNo Then
                                    For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                                        If DGrid_File.Item("AppInfo_Text", IndexG).Value = "Revision" Then
                                            DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = SystemColors.Window
                                            DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = SystemColors.Window
                                            Exit For
                                        End If
                                    Next
                                    Exit Try
                                End If
                            End If
                            ' This equality test compares the strings as read. When they are
                            ' equal, the rows are coloured as for an older file, but the message
                            ' is information only and the flow continues; a newer file revision
                            ' passes both tests and keeps the default colours.
                            If ValRevision_File = ValRevision_Dev Then
                                F_Revision_Ready = False
                                For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                                    If DGrid_File.Item("AppInfo_Text", IndexG).Value = "Revision" Then
                                        DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = Color.DarkSeaGreen
                                        DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = Color.DarkSeaGreen
                                        Exit For
                                    End If
                                Next

                                'Colora solo l'ultima riga (Revision) per differenziarla dalle altre
                                DGrid_Device.Item("AppInfo_Text", CPU_ID - 1).Style.BackColor = Color.DarkSeaGreen
                                DGrid_Device.Item("AppInfo_Value", CPU_ID - 1).Style.BackColor = Color.DarkSeaGreen

                                MsgBox("The update file is the same as in the device (Revision=" & Format(Val(ValRevision_File), "00") & ")." & vbCrLf & _
                                       "Update the device is useful only if you want to bring it back to factory conditions" & vbCrLf & _
                                       "or just to update the external memory (if present)." & vbCrLf & _
                                       "Unnecessary rewrites of the device, reduce the device's life.", vbInformation)
                            End If

                        Else
                            'Coloro la riga "Revision" con un colore grigio per differenziarla dalle altre
                            'perchè non è possibile fare il confronto (Version_File e Version_App sono diversi)
                            F_Revision_Ready = False
                            For IndexG As Int32 = 0 To DGrid_File.Rows.Count - 1
                                If DGrid_File.Item("AppInfo_Text", IndexG).Value = "Revision" Then
                                    DGrid_File.Item("AppInfo_Text", IndexG).Style.BackColor = Color.LightGray
                                    DGrid_File.Item("AppInfo_Value", IndexG).Style.BackColor = Color.LightGray
                                    Exit For
                                End If
                            Next

                            'Colora solo l'ultima riga (Revision) per differenziarla dalle altre
                            DGrid_Device.Item("AppInfo_Text", CPU_ID - 1).Style.BackColor = Color.LightGray
                            DGrid_Device.Item("AppInfo_Value", CPU_ID - 1).Style.BackColor = Color.LightGray

                        End If
                    End If

                    'Aggiunge la Data nella "Griglia Info Device" (controllo dati)
                    MEM_Date = DeviceApplicationData.DeviceDay
                    ' MEM_Date, MEM_Rev and MEM_Ver hold the build day, month and year here, and
                    ' each value is also copied to a form-level field.
                    DeviceDay = MEM_Date
                    MEM_Rev = DeviceApplicationData.DeviceMonth
                    DeviceMonth = MEM_Rev
                    MEM_Ver = DeviceApplicationData.DeviceYear
                    DeviceYear = MEM_Ver
                    DGrid_Device.Rows.Add()
                    DGrid_Device.Item("AppInfo_Text", CPU_ID).Value = "Date"
                    ' The date is accepted only for year 9 to 99, month 1 to 12 and day 1 to 31; a
                    ' value outside these ranges marks the data invalid and shows INVALID. A year
                    ' of 8, for example, fails the first test.
                    If Val(MEM_Ver) < 9 Or Val(MEM_Ver) > 99 Or Val(MEM_Rev) < 1 Or Val(MEM_Rev) > 12 Or Val(MEM_Date) < 1 Or Val(MEM_Date) > 31 Then
                        F_App_Device_Valida = False
                        DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = "INVALID"
                    Else
                        ' For example, day 5, month 3 and year 21 give 5 March 2021, and Format "d"
                        ' then shows it as a short date.
                        NewDate = New Date(Globalization.CultureInfo.CurrentCulture.Calendar.ToFourDigitYear(MEM_Ver), MEM_Rev, MEM_Date)
                        DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = Format(NewDate, "d")
                    End If

                    CPU_ID += 1
                    Length_Info = DGrid_Device.Rows.GetRowsHeight(DataGridViewElementStates.Visible)
                    Length_Col0 = DGrid_Device.ColumnHeadersHeight
                    DGrid_Device.Height = Length_Info + Length_Col0

                    'Carica le Dichiarazioni per vedere se c'e' l'I2CEE
                    F_Presenza_I2CEE_Device = False
                    ' F_I2CEE_Error is set True only on the broken-memory path below.
                    F_I2CEE_Error = False
                    MEM_Prod_ID = ""
                    MEM_Ver = ""
                    MEM_Rev = ""

                    'Aggiorno la Griglia con la voce "Extended Memory"
                    DGrid_Device.Rows.Add()
                    ' The row is added before its value is known; if F_App_Device_Valida is
                    ' already False, it only gets "???" and CPU_ID is not advanced.
                    DGrid_Device.Item("AppInfo_Text", CPU_ID).Value = "Extended Memory"

                    If F_App_Device_Valida = True Then
                        ValCPU_File = DeviceApplicationData.I2CEESize
                        ' Probes the extended memory with a fixed read; a non-empty answer is
                        ' taken to mean the memory responds, whatever size the device reported.
                        ValCPU_App = ReadDECValue_I2CEE("000000", "1", CStr(False))

                        If ValCPU_App <> "" Then
                            ' The memory counts as present when it answers and the reported size
                            ' is above 0. The buffer then gets that many elements, so a size of
                            ' "256" gives indices 0 to 255.
                            If Val(ValCPU_File) > 0 Then
                                F_Presenza_I2CEE_Device = True
                                ReDim I2CEE_DeviceMemory(Val(ValCPU_File) - 1)
                            End If
                        Else
                            ' No answer is fatal only when the upgrade file itself carries
                            ' extended-memory data; the result is then -1.
                            If F_Presenza_I2CEE_File = True Then
                                If ValCPU_App = "" Then
                                    'impossibile comunicare con l'I2CEE... esco dalla Function e torno al Load_Dashboard!!              
                                    F_I2CEE_Error = True
                                    Posiziona_Immagini()
                                    MsgBox("The Extended Memory (required) is broken or missing." & vbCrLf & "Impossible to update the device.", vbCritical)
                                    Exit Try
                                End If
                            End If

                            ' If the memory does not answer but the device reports a size, the
                            ' process goes on. The device data is marked invalid, which skips the
                            ' memory product check below.
                            If Val(ValCPU_File) > 0 Then
                                F_App_Device_Valida = False
                                MsgBox("Without the Extended Memory, the current application is incomplete." & vbCrLf & "Unable to back up the device.", vbExclamation)
                            End If
                        End If

                        ' An empty size ends the method here with result -1, after any messages
                        ' above, and leaves the Extended Memory row without a value.
                        If ValCPU_File = "" Then Exit Try

                        ' PRESENT means the memory answers and has a size. AVAILABLE, in green,
                        ' means it answers with size 0; UNAVAILABLE, in grey, means it does not
                        ' answer.
                        If F_Presenza_I2CEE_Device = True Then
                            DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = "PRESENT"
                        ElseIf F_I2CEE_Error = False Then
                            If ValCPU_App <> "" Then
                                DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = "AVAILABLE"
                                DGrid_Device.Item("AppInfo_Text", CPU_ID).Style.BackColor = Color.LightGreen
                                DGrid_Device.Item("AppInfo_Value", CPU_ID).Style.BackColor = Color.LightGreen
                            Else
                                DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = "UNAVAILABLE"
                                DGrid_Device.Item("AppInfo_Text", CPU_ID).Style.BackColor = Color.LightGray
                                DGrid_Device.Item("AppInfo_Value", CPU_ID).Style.BackColor = Color.LightGray
                            End If
                        Else
                            DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = "ERROR"
                        End If
                        CPU_ID += 1
                    Else
                        DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = "???"
                    End If


                    ' ValiI2CEEProdID stays empty unless the memory is present and the data is
                    ' still valid; the icon choice at the end relies on that.
                    Dim ValiI2CEEProdID As String = ""
                    MEM_Ver = ""

                    ' ricavo Product Code dalla memoria estesa del device
                    If F_App_Device_Valida = True Then
                        If F_Presenza_I2CEE_Device = True Then
                            MEM_Ver = DeviceApplicationData.I2CEEProdID
                            ValiI2CEEProdID = MEM_Ver

                            ' The memory must carry the same product ID as the device. An empty or
                            ' different one turns the memory icon to a warning and marks the data
                            ' invalid, so the next block shows N/A instead of the memory version.
                            If ValiI2CEEProdID = "" Or Not (ValiI2CEEProdID = NativeProductID) Then
                                Device_MEM_Picture.Image = My.Resources.Memory_warning_Verde
                                MsgBox("The content of the extended memory is not part of the application." & vbCrLf & "Unable to back up the device.", vbExclamation)
                                F_App_Device_Valida = False
                            Else

                            End If
                        End If
                    End If

                    'Carica le Dichiarazioni per la Versione e la Revisione della Memoria Estesa
                    MEM_Ver = ""
                    MEM_Rev = ""
                    ' The form-level memory version and revision are cleared, so they hold values
                    ' only when the row below shows them.
                    I2CEEVersion = ""
                    I2CEERevision = ""
                    ' The "Memory Version.Revision" row appears only for present memory; version
                    ' "1" and revision "3" are shown as "01.03".
                    If F_Presenza_I2CEE_Device = True Then
                        DGrid_Device.Rows.Add()
                        DGrid_Device.Item("AppInfo_Text", CPU_ID).Value = "Memory Version.Revision"
                        If F_App_Device_Valida = True Then
                            MEM_Ver = DeviceApplicationData.I2CEEVersion
                            I2CEEVersion = MEM_Ver
                            MEM_Ver = Format(Val(MEM_Ver), "00")
                            MEM_Rev = DeviceApplicationData.I2CEERevision
                            I2CEERevision = MEM_Rev
                            MEM_Rev = Format(Val(MEM_Rev), "00")


                            DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = MEM_Ver & "." & MEM_Rev
                            CPU_ID += 1
                        Else
                            DGrid_Device.Item("AppInfo_Value", CPU_ID).Value = "N/A"
                            CPU_ID += 1
                        End If
                    End If

                    Length_Info = DGrid_Device.Rows.GetRowsHeight(DataGridViewElementStates.Visible)
                    Length_Col0 = DGrid_Device.ColumnHeadersHeight
                    DGrid_Device.Height = Length_Info + Length_Col0


                    ' The CPU icon changes only when both model and version matched, and
                    ' F_CPU_Verified then picks between the plain and the question-mark icon.
                    ' Otherwise the icon set earlier stays.
                    If F_Model_Ready = True And F_Version_Ready = True Then
                        If F_CPU_Verified = True Then
                            Device_CPU_Picture.Image = My.Resources.CPU_Verde
                        Else
                            Device_CPU_Picture.Image = My.Resources.CPU_interrogativa_Verde
                        End If
                    End If

                    ' NativeProductID passed the non-empty check above, so this holds only when
                    ' the memory's product ID was read and matched.
                    If ValiI2CEEProdID = NativeProductID Then
                        Device_MEM_Picture.Image = My.Resources.Memory_interrogativa_Verde
                    End If

                    ' Called here on the result-1 path and also on the broken-memory path before
                    ' the method leaves.
                    Posiziona_Immagini()

                    ' Result 1 means the device grid is complete; the timer stopped at the start
                    ' is started again only here.
                    Load_DevData = 1
                    TimerPrincipale.Start()
                    Exit Function
                End If
            End If

        Catch ex As Exception
            ' Any exception, including one from a device read or from building the date, is shown
            ' as a plain message and the method returns -1.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try

        ' Reached by every path except results 1 and 2, so each failed or cancelled check also
        ' clears the connection state.
        F_Richiesta_Connessione = False
        F_Device_Connesso = False

    End Function

End Class
