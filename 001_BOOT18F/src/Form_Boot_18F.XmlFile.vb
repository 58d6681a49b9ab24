#Region "Imports"

Imports System.IO
Imports System.IO.Ports
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices.Marshal

#End Region

Partial Public Class Form_Boot_18F
    Inherits Form

#Region "Files XML - Routines/Functions"

    'FUNZIONE LOAD_APPDATA
    'Carica un file XML
    '
    Private Function Load_AppData(ByVal InputNomeFileXML) As Short

        Dim I As UInt32
        Dim RowsHeight As Short
        Dim ColHeadersHeight As Short
        Dim ContaErrori As Byte = 0
        Dim NomeFile As String
        Dim NomeFileCPUHEX As String
        Dim Risultato As Int16
        Dim Aux_Param As String
        Dim Aux_Day As String
        Dim Aux_Flag As Boolean
        Dim Aux_Value As Long


        ' Stays -1 on every error path. Only full success sets 1.
        Load_AppData = -1

        File_PictureBox.Image = My.Resources.document_view
        ' Lets the form repaint the "viewing" icon before the XML load blocks the UI thread.
        My.Application.DoEvents()

        'Verifica preliminare della versione del file XML (01 accettato)

        XmlFileDoc.Load(InputNomeFileXML)

        NomeFile = ""
        Dim Aux_Month As String = ""
        Dim Aux_Year As String = ""

        'Legge il PackVersion
        NomeFile = FunzioniXML.XML_LeggiValore(XmlFileDoc, "XMLCONTENTS", "PackVersion").a(0).Valore

        ' Only package versions above 1 are refused. Val returns 0 for a missing or non-numeric
        ' value, so that case passes this check.
        If Val("01") < Val(NomeFile) Then
            MsgBox("Version " & NomeFile & " XML files are not supported.", MsgBoxStyle.Critical)
            ContaErrori = 1
            GoTo uscita
        End If


        'Legge il PackDescription
        LB_FileStatus.Text = FunzioniXML.XML_LeggiValore(XmlFileDoc, "XMLCONTENTS", "PackDescription").a(0).Valore

        'Carica i vari valori che definiscono le specifiche del Boot
        DichiarazioniPubbliche.BOOTVersion_Major = FunzioniXML.XML_LeggiValore(XmlFileDoc, "BOOTSPEC", "BOOTVersion_Major").a(0).Valore
        DichiarazioniPubbliche.BOOTVersion_Minor = FunzioniXML.XML_LeggiValore(XmlFileDoc, "BOOTSPEC", "BOOTVersion_Minor").a(0).Valore
        DichiarazioniPubbliche.BootAdrRangeLow = FunzioniXML.XML_LeggiValore(XmlFileDoc, "BOOTSPEC", "BootAdrRangeLow").a(0).Valore
        DichiarazioniPubbliche.BootAdrRangeHigh = FunzioniXML.XML_LeggiValore(XmlFileDoc, "BOOTSPEC", "BootAdrRangeHigh").a(0).Valore
        DichiarazioniPubbliche.CommPort = FunzioniXML.XML_LeggiValore(XmlFileDoc, "COMMUNICATION", "PortName").a(0).Valore
        DichiarazioniPubbliche.Bitrate = FunzioniXML.XML_LeggiValore(XmlFileDoc, "COMMUNICATION", "BitRate").a(0).Valore
        DichiarazioniPubbliche.ReadTimeOut = FunzioniXML.XML_LeggiValore(XmlFileDoc, "COMMUNICATION", "COMTimeout").a(0).Valore


        'Legge le informazioni del devide
        DichiarazioniPubbliche.CPU_Spec.CpuName = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "CpuName").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.PinCount = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "PinCount").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.WriteBlock = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "WriteBlock").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.ReadBlock = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "ReadBlock").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.EraseBlock = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "EraseBlock").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.MaxPacketSize = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "MaxPacketSize").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.PMRangeLow = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "PMRangeLow").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.PMRangeHigh = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "PMRangeHigh").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.DMRangeLow = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "DMRangeLow").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.DMRangeHigh = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "DMRangeHigh").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.UMRangeLow = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "UMRangeLow").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.UMRangeHigh = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "UMRangeHigh").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.CFRangeLow = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "CFRangeLow").a(0).Valore
        DichiarazioniPubbliche.CPU_Spec.CFRangeHigh = FunzioniXML.XML_LeggiValore(XmlFileDoc, "DEVICEDATA", "CFRangeHigh").a(0).Valore

        ' Major*100 + Minor packs the version into one number, so 1.09 gives 109. Boot versions up
        ' to 1.09 always use a write block of 8 and an erase block of 64, whatever DEVICEDATA
        ' says.
        If (Val(DichiarazioniPubbliche.BOOTVersion_Major) * 100 + Val(DichiarazioniPubbliche.BOOTVersion_Minor)) <= 109 Then

            DichiarazioniPubbliche.CPU_Spec.WriteBlock = "8"
            DichiarazioniPubbliche.CPU_Spec.EraseBlock = "64"

        End If

        'Inizializza l'array per la Mappa di memoria
        I = CType("&H" & DichiarazioniPubbliche.CPU_Spec.PMRangeHigh, UInt32) - CType("&H" & DichiarazioniPubbliche.CPU_Spec.PMRangeLow, UInt32)
        I = I + (CType("&H" & DichiarazioniPubbliche.CPU_Spec.DMRangeHigh, UInt32) + 1) - CType("&H" & DichiarazioniPubbliche.CPU_Spec.DMRangeLow, UInt32)
        I = I + (CType("&H" & DichiarazioniPubbliche.CPU_Spec.UMRangeHigh, UInt32) + 1) - CType("&H" & DichiarazioniPubbliche.CPU_Spec.UMRangeLow, UInt32)

        ' The array gets I + 1 cells, because ReDim takes the upper bound. The program-memory span
        ' has no +1 while the DM and UM spans do, so the extra cell completes the PM range. For PM
        ' 0–7FFF and DM F00000–F000FF: I = 32767 + 256 = 33023, giving 33024 cells. The CF range
        ' is not counted. A High below its Low makes the unsigned subtraction overflow.
        ReDim CPU_FileMemory(I)

        'Carica i parametri di BOOT
        Risultato = FunzioniXML.XML_LeggiSezione(XmlFileDoc, Vettori_BOOT, "BOOTVECTORS")

        'Carica i parametri della I2CEE
        Risultato = FunzioniXML.XML_LeggiSezione(XmlFileDoc, Vettori_I2CEE, "I2CEEVECTORS")


        'Carica il contenuto del file CPU_HEX nella variabile NomeFileCPUHEX
        NomeFileCPUHEX = ""
        NomeFileCPUHEX = FunzioniXML.XML_LeggiValore(XmlFileDoc, "HEXFILES", "CPUHEX").a(0).Valore

        'Carica il file HEX anche nella dir di lavoro del programma
        Funzioni_IO_Files.SaveToFile(NomeFileCPUHEX, My.Application.Info.DirectoryPath & "\HEX", "CPU_HEX.hex")

        'Effettua la validazione del file (Un paio di tests di base!!!)
        If Funzioni_HEX.ValidateHEXFile(My.Application.Info.DirectoryPath & "\HEX", "CPU_HEX.hex") < 0 Then
            ContaErrori = 2
            GoTo uscita
        End If


        'Svuota tutti gli elementi del File di memoria
        For Index = 0 To CPU_FileMemory.Count - 1
            ' Every cell starts as "--", so addresses the HEX file does not cover keep that marker
            ' after import and export.
            CPU_FileMemory(Index).IndirizzoHEX = "--"
            CPU_FileMemory(Index).DatoHEX = "--"
        Next

        'Importa nella memoria file il file HEX della CPU
        If Funzioni_HEX.ImportP18HEXFile(My.Application.Info.DirectoryPath & "\HEX", "CPU_HEX.hex", CPU_FileMemory) < 0 Then
            ContaErrori = 3
            GoTo uscita
        End If

        'Importazione su Memoria File riuscita con successo!!!!!

        'STAMPA IL FILE DI MEMORIA SU UN APPOSITO FILE HEX (PER SCOPI DIAGNOSTICI!)

        NomeFile = ""

        'Esporta il file HEX caricato in memoria
        Funzioni_HEX.ExportP18HEXFile(My.Application.Info.DirectoryPath & "\HEX", "CPU_MEMORY_HEX.hex", CPU_FileMemory)


        For Index = 0 To Vettori_BOOT.Length - 1

            Aux_Param = Vettori_BOOT(Index).a(0).Valore
            ' Aux_Day is a String, so the number from Val is stored back as text before the call.
            Aux_Day = Val(Vettori_BOOT(Index).a(1).Valore)
            Aux_Flag = Vettori_BOOT(Index).a(2).Valore
            ' A negative result means the value could not be read from the image. It is shown as
            ' "--" rather than as a number.
            Aux_Value = Funzioni_HEX.ReadDECValue_Filememory(CPU_FileMemory, Aux_Param, Aux_Day, Aux_Flag)

            If Aux_Value < 0 Then
                Vettori_BOOT(Index).Valore = "--"
            Else
                ' Str puts a leading space before non-negative numbers, and Trim removes it so
                ' later string comparisons line up.
                Vettori_BOOT(Index).Valore = Trim(Str(Aux_Value))
            End If

        Next


        'Verifica che le versioni della BOOTLOADER utilizzata sia compatibile con il dispositivo
        For Index = 0 To Vettori_BOOT.Length - 1

            ' The comparison is textual. Valore comes from Trim(Str(n)), so "1" never equals "01",
            ' and the XML version must be written without leading zeros. A "--" value never
            ' matches and always ends with ERR 04 or 05.
            If Vettori_BOOT(Index).NomeNodo_XML = "BOOTVersion_Major" Then
                If Vettori_BOOT(Index).Valore <> DichiarazioniPubbliche.BOOTVersion_Major Then
                    ContaErrori = 4
                    GoTo uscita
                End If
            End If

            If Vettori_BOOT(Index).NomeNodo_XML = "BOOTVersion_Minor" Then
                If Vettori_BOOT(Index).Valore <> DichiarazioniPubbliche.BOOTVersion_Minor Then
                    ContaErrori = 5
                    GoTo uscita
                End If
            End If

        Next

        '--->'Vengono caricate le informazioni relative alla eventuale memoria I2CEE presente nel BOOT che deve essere trattata come un dispositivo EXTERNAL MEMORY.

        'Pulizia ed accorgimenti legati al caricamento dei parametri della I2CEE
        'Operazione EXTERNAL MEMORY ABILITATA O DISABILITATA in funzione della presenza o meno della Eeprom
        DichiarazioniPubbliche.F_Presenza_I2CEE_File = False

        Dim NomeFileI2CHEX As String
        NomeFileI2CHEX = ""

        Dim I2CEESize As String
        I2CEESize = ""

        For Index = 0 To Vettori_BOOT.Length - 1

            If Vettori_BOOT(Index).NomeNodo_XML = "I2CEESize" Then

                'Abilita l'elemento solo se la sua SIZE è maggiore di 0 lo imposta come abilitato ed imposta le dimensioni
                I2CEESize = Vettori_BOOT(Index).Valore
                ' The size node must exist or ERR 06 follows. A size of 0 is accepted and leaves
                ' external memory disabled. The first positive size wins. ReDim with size - 1
                ' gives exactly size cells.
                If Val(I2CEESize) > 0 Then
                    DichiarazioniPubbliche.F_Presenza_I2CEE_File = True
                    ' Sized before the I2CEE HEX import below, which fills this array.
                    ReDim I2CEE_FileMemory(Val(I2CEESize) - 1)
                    Exit For
                End If

            End If

        Next

        If I2CEESize = "" Then

            ContaErrori = 6
            GoTo uscita

        End If

        'Operazione EXTERNAL MEMORY ABILITATA IN FUNZIONE DELLA PRESENZA O MENO DELLA E2PROM
        If DichiarazioniPubbliche.F_Presenza_I2CEE_File = True Then

            ' Default write block of one byte, kept unless the boot version allows a page size.
            DichiarazioniPubbliche.I2CEE_WriteBlock = "1"

            ' Page size is read only from boot version 2.00 on. Older versions, or a missing
            ' I2CEEWRPageSize node, keep the single-byte block set above.
            If ((Val(DichiarazioniPubbliche.BOOTVersion_Major) * 100 + Val(DichiarazioniPubbliche.BOOTVersion_Minor)) >= 200) Then


                'Ricava il parametro in Vettori_BOOT e lo formatta
                For Index = 0 To Vettori_BOOT.Length - 1

                    If Vettori_BOOT(Index).NomeNodo_XML = "I2CEEWRPageSize" Then
                        DichiarazioniPubbliche.I2CEE_WriteBlock = Vettori_BOOT(Index).Valore
                        Exit For
                    End If

                Next

            End If

            'Carica il contenuto del file I2CEE_HEX nella variabile NomeFileI2CHEX
            NomeFileI2CHEX = FunzioniXML.XML_LeggiValore(XmlFileDoc, "HEXFILES", "I2CHEX").a(0).Valore

            'Carica il file HEX anche nella dir di lavoro del programma
            Funzioni_IO_Files.SaveToFile(NomeFileI2CHEX, My.Application.Info.DirectoryPath & "\HEX", "I2CEE_HEX.hex")

            'Effettua la validazione del file (Un paio di tests di base!!!)
            If Funzioni_HEX.ValidateHEXFile(My.Application.Info.DirectoryPath & "\HEX", "I2CEE_HEX.hex") < 0 Then
                ContaErrori = 7
                GoTo uscita
            End If


            'Svuota tutti gli elementi del File di memoria
            For Index = 0 To I2CEE_FileMemory.Count - 1
                I2CEE_FileMemory(Index).IndirizzoHEX = "--"
                I2CEE_FileMemory(Index).DatoHEX = "--"
            Next


            'Importa nella memoria file il file HEX della I2CEE
            If Funzioni_HEX.ImportP18HEXFile(My.Application.Info.DirectoryPath & "\HEX", "I2CEE_HEX.hex", I2CEE_FileMemory) < 0 Then
                ContaErrori = 8
                GoTo uscita
            End If

            'Importazione su Memoria File riuscita con successo!!!!!

            'STAMPA IL FILE DI MEMORIA SU UN APPOSITO FILE HEX (PER SCOPI DIAGNOSTICI!)

            'Esporta il file HEX caricato in memoria
            Funzioni_HEX.ExportP18HEXFile(My.Application.Info.DirectoryPath & "\HEX", "I2CEE_MEMORY_HEX.hex", I2CEE_FileMemory)


            For Index = 0 To Vettori_I2CEE.Length - 1

                Aux_Param = Vettori_I2CEE(Index).a(0).Valore
                Aux_Day = Vettori_I2CEE(Index).a(1).Valore
                Aux_Flag = Vettori_I2CEE(Index).a(2).Valore
                Aux_Value = Funzioni_HEX.ReadDECValue_Filememory(I2CEE_FileMemory, Aux_Param, Aux_Day, Aux_Flag)

                If Aux_Value < 0 Then
                    Vettori_I2CEE(Index).Valore = "--"
                Else
                    Vettori_I2CEE(Index).Valore = Trim(Str(Aux_Value))
                End If

            Next


            'Verifica che le versioni della I2CEEPROM siano compatibili con quelle dell'Header
            For I2Cidx = 0 To Vettori_I2CEE.Length - 1
                ' Every I2CEE entry is paired with every BOOT entry, so a check runs only when
                ' both nodes exist. If either node is absent, that check is skipped rather than
                ' failed.
                For BOOTidx = 0 To Vettori_BOOT.Length - 1

                    If Vettori_I2CEE(I2Cidx).NomeNodo_XML = "RefProductID" And Vettori_BOOT(BOOTidx).NomeNodo_XML = "CurrentProductID" Then
                        If Vettori_I2CEE(I2Cidx).Valore <> Vettori_BOOT(BOOTidx).Valore Then
                            ContaErrori = 9
                            GoTo uscita
                        End If
                    End If

                    If Vettori_I2CEE(I2Cidx).NomeNodo_XML = "RefModel" And Vettori_BOOT(BOOTidx).NomeNodo_XML = "Model" Then
                        If Vettori_I2CEE(I2Cidx).Valore <> Vettori_BOOT(BOOTidx).Valore Then
                            ContaErrori = 10
                            GoTo uscita
                        End If
                    End If

                    If Vettori_I2CEE(I2Cidx).NomeNodo_XML = "RefVersion" And Vettori_BOOT(BOOTidx).NomeNodo_XML = "Version" Then
                        If Vettori_I2CEE(I2Cidx).Valore <> Vettori_BOOT(BOOTidx).Valore Then
                            ContaErrori = 11
                            GoTo uscita
                        End If
                    End If

                Next
            Next

        End If


        'POSIZIONAMENTO DELLE IMMAGINI
        Posiziona_Immagini()

        Dim Idx As Byte

        'Carica il Data Grid View
        Idx = 0
        ' Idx starts at 0 only because the grid is emptied here first.
        DGrid_File.Rows.Clear()


        'Carica le informazioni generali:
        'CPU
        DGrid_File.Rows.Add()
        DGrid_File("AppInfo_Text", Idx).Value = "CPU"
        DGrid_File("AppInfo_Text", Idx).Selected = False
        DGrid_File("AppInfo_Value", Idx).Value = DichiarazioniPubbliche.CPU_Spec.CpuName
        Idx += 1

        'BOOT Version
        DGrid_File.Rows.Add()
        DGrid_File("AppInfo_Text", Idx).Value = "BOOT Version"
        DGrid_File("AppInfo_Value", Idx).Value = Format(Val(DichiarazioniPubbliche.BOOTVersion_Major), "00") & "." & Format(Val(DichiarazioniPubbliche.BOOTVersion_Minor), "00")
        Idx += 1

        'Carica la product ID (1 parametro)
        Dim Trovato As Boolean = False

        ' A row is added for each CurrentProductID found, so duplicates give several rows. Every
        ' Rows.Add is followed by Idx += 1, keeping Idx equal to the index of the row just added.
        For Index = 0 To Vettori_BOOT.Length - 1

            If Vettori_BOOT(Index).NomeNodo_XML = "CurrentProductID" Then

                Trovato = True

                DGrid_File.Rows.Add()

                DGrid_File("AppInfo_Text", Idx).Value = "Product Code"
                DGrid_File("AppInfo_Value", Idx).Value = Vettori_BOOT(Index).Valore

                Idx += 1

            End If

        Next

        'Verifica che abbia trovato il parametro
        If Trovato = False Then

            'Errore dato dalla mancanza di un parametro nell'elenco!!!
            ContaErrori = 11
            GoTo uscita

        End If

        'Carica il Model (1 parametro)
        Trovato = False

        For Index = 0 To Vettori_BOOT.Length - 1

            If Vettori_BOOT(Index).NomeNodo_XML = "Model" Then

                Trovato = True

                DGrid_File.Rows.Add()

                DGrid_File("AppInfo_Text", Idx).Value = "Model"
                DGrid_File("AppInfo_Value", Idx).Value = Format(Val(Vettori_BOOT(Index).Valore), "00")

                Idx += 1

            End If

        Next

        'Verifica che abbia trovato il parametro
        If Trovato = False Then

            'Errore dato dalla mancanza di un parametro nell'elenco!!!
            ContaErrori = 12
            GoTo uscita

        End If


        'Carica la versione (1 parametro) ------------------------------------------------
        NomeFile = ""
        Aux_Month = ""
        Aux_Year = ""

        ' Version, Revision and date come from the image values read above, not from the XML
        ' header.
        For Index = 0 To Vettori_BOOT.Length - 1

            ' The last Version node wins. Format(Val(x), "00") yields "00" for non-numeric text,
            ' so only a missing node reaches ERR 13.
            If Vettori_BOOT(Index).NomeNodo_XML = "Version" Then
                NomeFile = Format(Val(Vettori_BOOT(Index).Valore), "00")
            End If

        Next

        If NomeFile = "" Then

            'Errore dato dalla mancanza di un parametro nell'elenco!!!
            ContaErrori = 13
            GoTo uscita

        Else

            'Carica il parametro nella DataGrid
            DGrid_File.Rows.Add()
            DGrid_File("AppInfo_Text", Idx).Value = "Version"
            DGrid_File("AppInfo_Value", Idx).Value = NomeFile
            Idx += 1

        End If


        'Carica la revisione (1 parametro)
        NomeFile = ""

        For Index = 0 To Vettori_BOOT.Length - 1

            If Vettori_BOOT(Index).NomeNodo_XML = "Revision" Then
                NomeFile = Format(Val(Vettori_BOOT(Index).Valore), "00")
            End If

        Next

        If NomeFile = "" Then

            'Errore dato dalla mancanza di un parametro nell'elenco!!!
            ContaErrori = 14
            GoTo uscita

        Else

            'Carica il parametro nella DataGrid
            DGrid_File.Rows.Add()
            DGrid_File("AppInfo_Text", Idx).Value = "Revision"
            DGrid_File("AppInfo_Value", Idx).Value = NomeFile
            Idx += 1

        End If

        'La data di compilazione è costituita da: Day of Build, Month of Build, Year of Build
        NomeFile = ""
        Aux_Month = ""
        Aux_Year = ""

        For Index = 0 To Vettori_BOOT.Length - 1

            If Vettori_BOOT(Index).NomeNodo_XML = "DayOfBuild" Then
                NomeFile = Vettori_BOOT(Index).Valore
            End If

            If Vettori_BOOT(Index).NomeNodo_XML = "MonthOfBuild" Then
                Aux_Month = Vettori_BOOT(Index).Valore
            End If

            If Vettori_BOOT(Index).NomeNodo_XML = "YearOfBuild" Then
                Aux_Year = Vettori_BOOT(Index).Valore
            End If

        Next

        ' Only a two-digit year from 9 to 99 is accepted. The checks cover each field's range
        ' alone, not whether the day exists in that month.
        If NomeFile = "" Or Aux_Month = "" Or Aux_Year = "" Then

            'Errore dato dalla mancanza di un parametro nell'elenco!!!
            ContaErrori = 15
            GoTo uscita

            'Controlli di massima

        ElseIf Val(Aux_Year) < 9 Or Val(Aux_Year) > 99 Then

            'Errore dato da una data errata!!!
            ContaErrori = 16
            GoTo uscita


        ElseIf Val(Aux_Month) < 1 Or Val(Aux_Month) > 12 Then

            'Errore dato da una data errata!!!
            ContaErrori = 17
            GoTo uscita

        ElseIf Val(NomeFile) < 1 Or Val(NomeFile) > 31 Then

            'Errore dato da una data errata!!!
            ContaErrori = 18
            GoTo uscita

        Else

            'Compone la data
            DGrid_File.Rows.Add()
            DGrid_File("AppInfo_Text", Idx).Value = "Date"

            Dim Data As Date
            ' A day such as 31 in a 30-day month passes the checks above and fails here rather
            ' than at uscita.
            Data = New Date(Globalization.CultureInfo.CurrentCulture.Calendar.ToFourDigitYear(Aux_Year), Aux_Month, NomeFile)

            DGrid_File("AppInfo_Value", Idx).Value = Format(Data, "d")
            Idx += 1

            'Verifica se è presente una memoria Eeprom da programmare come EXTERNAL MEMORY
            DGrid_File.Rows.Add()
            DGrid_File("AppInfo_Text", Idx).Value = "Extended Memory"

            If DichiarazioniPubbliche.F_Presenza_I2CEE_File = True Then
                DGrid_File("AppInfo_Value", Idx).Value = "PRESENT"
            Else
                DGrid_File("AppInfo_Value", Idx).Value = "ABSENT"
            End If

            Idx += 1

            'Carica le informazioni su Eeprom ed ExternalMemory
            NomeFile = ""
            Aux_Month = ""

            If DichiarazioniPubbliche.F_Presenza_I2CEE_File = True Then

                For Index = 0 To Vettori_I2CEE.Length - 1

                    If Vettori_I2CEE(Index).NomeNodo_XML = "EEVersion" Then
                        NomeFile = Format(Val(Vettori_I2CEE(Index).Valore), "00")
                    End If

                    If Vettori_I2CEE(Index).NomeNodo_XML = "EERevision" Then
                        Aux_Month = Format(Val(Vettori_I2CEE(Index).Valore), "00")
                    End If

                Next

                If NomeFile = "" Or Aux_Month = "" Then
                    'Errore dato dalla mancanza di un parametro nell'elenco!!!
                    ContaErrori = 19
                    GoTo uscita

                Else
                    DGrid_File.Rows.Add()
                    DGrid_File("AppInfo_Text", Idx).Value = "Memory Version.Revision"
                    DGrid_File("AppInfo_Value", Idx).Value = NomeFile & "." & Aux_Month
                    Idx += 1
                End If

            End If


            'Modifica la massima lunghezza del Data Grid in funzione del numero di elementi
            'inseriti.
            RowsHeight = DGrid_File.Rows.GetRowsHeight(DataGridViewElementStates.Visible)
            ColHeadersHeight = DGrid_File.ColumnHeadersHeight
            ' The grid is sized to exactly its visible rows plus the header, so no empty area or
            ' scroll bar appears.
            DGrid_File.Height = RowsHeight + ColHeadersHeight
            DGrid_File.Visible = True

            'Riempie il campo Nomefile con le informazioni contenute nella variabile InputNomeFileXML
            Text_NomeFile.Text = InputNomeFileXML
            Text_NomeFile.BackColor = Color.FromArgb(192, 255, 192)
            Text_NomeFile.Visible = True

            'Appare la finestra per la scelta del tipo di aggiornamento
            Form_SceltaUpdate.ShowDialog()

            ' Any value other than 0 turns the status to the warning colour. Values 1 to 4 also
            ' add a suffix naming the restricted mode.
            If UpdateMode <> 0 Then
                'Cambia colore alla Label 
                LB_FileStatus.BackColor = Color.Tomato
                File_PictureBox.Image = My.Resources.document_warning
                If UpdateMode = 3 Then
                    LB_FileStatus.Text = LB_FileStatus.Text & " (Ext.M.Only)"
                End If
                If UpdateMode = 2 Then
                    LB_FileStatus.Text = LB_FileStatus.Text & " (Prog.M. Only)"
                End If
                If UpdateMode = 1 Then
                    LB_FileStatus.Text = LB_FileStatus.Text & " (No Param.)"
                End If
                If UpdateMode = 4 Then
                    LB_FileStatus.Text = LB_FileStatus.Text & " (No Ext.M.)"
                End If
            Else
                LB_FileStatus.BackColor = Color.GreenYellow
                File_PictureBox.Image = My.Resources.document_ok
            End If


            'Consente la gestione degli eventi
            My.Application.DoEvents()

            'Modifica il testo del bottone TSB_Open e gli cambia icona
            TSB_Open.Text = "Close XML File"
            TSB_Open.Image = My.Resources.FileClose

            'Abilita il pannello dei modelli (CPU)
            Device_CPU_Picture.Enabled = True

            ' Success returns here, before the error block below.
            Load_AppData = 1

            Exit Function


        End If

' Every failure lands here with its code shown as two digits. The return value stays -1.
uscita:

        File_PictureBox.Image = My.Resources.document_error
        MsgBox("Invalid data in " & DichiarazioniPubbliche.EstensioneFileXML & " file [ERR " & Format(ContaErrori, "00") & "]", MsgBoxStyle.Critical)

    End Function

#End Region


End Class
