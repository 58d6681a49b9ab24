Imports System.Globalization

''' <summary>
''' Global state shared by the forms: run mode, language, and the arrays built from the map file.
''' The structures are declared in the other parts of this partial module.
''' </summary>
Module _MAIN_Application

#Region "Costanti pubbliche"
    '========================================================================================
    '= Costanti fisse pubbliche di MODULO: _MAIN_Application                               =
    '========================================================================================
#End Region

#Region "Costanti protette"
    '========================================================================================
    '= Costanti fisse protette di MODULO: _MAIN_Application                                =
    '========================================================================================
#End Region

#Region "Variabili pubbliche"

    ''' <summary>
    ''' After Main this is only "en" or "it", and it sets both the UI culture and the number-format
    ''' culture.
    ''' </summary>
    Public Language As String = "en"                                           'Lingua attiva in locale
    ''' <summary>
    ''' After Main this is only "edit" (memory image file) or "config" (connected device); every
    ''' read and write branches on it.
    ''' </summary>
    Public Mode As String = "edit"                                             'Modo attivo in locale
    ''' <summary>
    ''' This is True only in config mode with /mc on the command line.
    ''' </summary>
    Public K_MemoryControl_Presente As Boolean = False                         'Il device ha il Memory checksum previsto

    ''' <summary>
    ''' This array is filled by Mappa_Risorse and is Nothing until a mapping succeeds. Each
    ''' element's tag equals its index.
    ''' </summary>
    Public Application_Resources() As Resource                                 'Array delle risorse previste dall'applicazione
    Public Application_Parameters() As Parameter                               'Array dei parametri previsti dall'applicazioni
    ''' <summary>
    ''' The group Index arrays hold positions in Application_Parameters and Application_Resources,
    ''' so they are valid only for the arrays they were built from.
    ''' </summary>
    Public HW_Parameters_Group() As ParameterGroup                             'Array dei gruppi di parametri
    Public HW_Resources_Group() As ResourceGroup                               'Array dei gruppi di risorse
    Public Application_DigitalInputFunctions() As DI_AppFunction               'Array delle funzioni previste nell'applicazione digitali in ingresso
    Public Application_DigitalOutputFunctions() As DO_AppFunction              'Array delle funzioni previste nell'applicazione digitali in uscita
    Public Application_AnalogInputFunctions() As AI_AppFunction                'Array delle funzioni previste nell'applicazione analogiche in ingresso

    Public POD As String = ""                                                   'Cod. POD
    Public WithEvents AppButton As Button                                       'Il Pulsante di Applicazione
    Public AppCheckBox As CheckBox                                              'La checkBox di Applicazione
    Public ButtonsPanel As Panel                                                'Il pannello dei pulsanti
    Public Messaggi_Globali As Resources.ResourceManager                        'Database dei messaggi globali
    Public F_Close_AppForm As Boolean = False                                   'Comando di chiusura delle form di aplicazione

    Public DeviceInfo As StringBuilder6 = New StringBuilder6()                 'Buffer delle informazioni sul device correntemente connesso
#End Region

#Region "Variabili protette"

#End Region

#Region "Procedure private"
    '========================================================================================
    '= Procedure private di MODULO: _MAIN_Application                                  =
    '========================================================================================
#End Region

#Region "Procedure pubbliche"
    '========================================================================================
    '= Procedure pubbliche richiamabili dalla Form che contiene il pulsante SOFTWARE        =
    '= attivatore di questa applicazione.                                                   =
    '========================================================================================

    'Procedura di lancio dell'applicazione.
    Sub Main()

        'Leggo i parametri di ingresso
        Dim CommandLine As ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs

        'Verifica della presenza di un parametro
        If My.Application.CommandLineArgs.Count = 0 Then
            MsgBox("Undefined Options. Please use /lang=<language> AND /mode=<mode> options:" + ControlChars.NewLine + ControlChars.NewLine + "/lang= 'en' or 'it'" + ControlChars.NewLine + "/mode= 'edit' or 'config'", MsgBoxStyle.Critical)
            End
        End If

        ' Options are matched without regard to case. A value outside the allowed set is ignored,
        ' so an invalid /lang= after a valid one keeps the valid one; among valid values the last
        ' one wins.
        Dim param1_value As String = ""
        Dim parammode_value As String = ""
        Dim paramMC As Boolean = False
        For Each argument As String In My.Application.CommandLineArgs
            Dim parametro1 As String = "/lang="                                   'Parametro da gestire in arrivo
            Dim parametro2 As String = "/mode="                                   'Parametro da gestire in arrivo
            Dim parametroMC As String = "/mc"                                     'Parametro da gestire in arrivo
            Dim K_VALID_VALUE As String
            If (argument.ToLower.StartsWith(parametro1)) Then                    'Il parametro è riconosciuto
                K_VALID_VALUE = argument.Remove(0, parametro1.Length).ToLower  'Questa è la lingua
                If K_VALID_VALUE = "en" Or K_VALID_VALUE = "it" Then
                    param1_value = K_VALID_VALUE
                End If
            End If
            If (argument.ToLower.StartsWith(parametro2)) Then                    'Il parametro è riconosciuto
                K_VALID_VALUE = argument.Remove(0, parametro2.Length).ToLower  'Questo è il modo
                If K_VALID_VALUE = "edit" Or K_VALID_VALUE = "config" Then
                    parammode_value = K_VALID_VALUE
                End If
            End If
            ' /mc must match exactly, apart from case.
            If (argument.ToLower = parametroMC) Then paramMC = True              'Il parametro memory control è impostato
        Next

        'Valutazione della validità dei parametri in ingresso
        If String.IsNullOrEmpty(param1_value) And String.IsNullOrEmpty(parammode_value) Then    'non sono stati passati i parametri previsti
            ' Each End in Main stops the process at once.
            MsgBox("Unrecognizable Options.", MsgBoxStyle.Critical)
            End
        ElseIf String.IsNullOrEmpty(param1_value) Then                            'Non è stata impostata la lingua
            MsgBox("Undefined or Unrecognizable Language. Please use /lang=<language> option ('en' or 'it')", MsgBoxStyle.Critical)
            End
        ElseIf String.IsNullOrEmpty(parammode_value) Then                         'Non è stato impostato il modo di funzionamento
            MsgBox("Undefined or Unrecognizable Mode. Please use /mode=<mode> option ('edit' or 'config')", MsgBoxStyle.Critical)
            End
        Else
            ' Language and Mode change only when both options are valid.
            Language = param1_value   'L'imposto come lingua attiva in locale
            Mode = parammode_value    'Impostio come modo di funzionamento
        End If


        ' /mc has no effect in edit mode.
        If Mode = "config" And paramMC Then K_MemoryControl_Presente = True   'L'opzione del memory control è impostata

        'Inizializzo come base le risorse
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(Language, False)
        ' Both cultures follow the language, so VB conversions such as CDbl and IsNumeric use
        ' Italian or English number rules.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(Language, False)

        'Tabella di corrispondenza dei messaggi generali
        Messaggi_Globali = New Resources.ResourceManager(My.Application.Info.AssemblyName.ToString + ".Messaggi_Globali", System.Reflection.Assembly.GetExecutingAssembly)


        If Mode = "edit" Then
            Application_Form.Show()        'Mostra la Form dell'applicazione
            ' This loop never exits, so Main does not return from here. Sleeping 30 ms between
            ' passes keeps the CPU idle while still pumping events about 33 times a second.
            Do
                Application.DoEvents()                                'Ciclo di attesa infinito consentendo eventi
                Threading.Thread.Sleep(30)                            'necessario !!!
            Loop
        End If

        If Mode = "config" Then
            Form_Terminal.Show()           'Mostra la Form di configurazione
            ' This is the same event pump as in edit mode, for the configuration form.
            Do
                Application.DoEvents()                                'Ciclo di attesa infinito consentendo eventi
                Threading.Thread.Sleep(30)                            'necessario !!!
            Loop
        End If

        End  'Uscita dall'applicazione

    End Sub

    ''' <summary>
    ''' Finds the map file in the Resources folder beside the executable and maps it. Returns True
    ''' only when the mapping succeeds; any exception is shown in a message box and the result stays
    ''' False.
    ''' </summary>
    Function Setup_Resources() As Boolean
        'Procedura di SetUp delle applicazione

        Setup_Resources = False

        Try

            'Cerco il map file delle risorse
            Dim AppDir As String = My.Application.Info.DirectoryPath + "\Resources"
            If My.Computer.FileSystem.DirectoryExists(AppDir) Then  'La directory è presente

                'Mi faccio un'array con tutti i file che posso trovare.
                Dim files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
                files = My.Computer.FileSystem.GetFiles(AppDir)

                'Li analizzo
                Dim Index As Integer = 0
                For Each file As String In files
                    ' The test runs on the upper-cased full path, so it ignores case and also
                    ' matches longer names that contain the suffix. Only the first matching file
                    ' is tried, and its success or failure ends the search.
                    If UCase(file).Contains("_RESOURCES_MAP.INC") Then

                        'Lo memorizzo
                        DevBuff_InputFile = My.Computer.FileSystem.ReadAllText(file, System.Text.Encoding.ASCII)

                        'Provo a mappare i dati presenti nel file
                        If Mappa_Risorse(DevBuff_InputFile) = True Then
                            'Mappatura correttamente eseguita
                            Setup_Resources = True
                            Exit Function
                        Else
                            MsgBox("Errore: il file .\Resources\_RESOURCES_MAP.inc non è valido !", MsgBoxStyle.Critical)
                            Exit Function
                        End If


                    End If
                Next

                ' This is reached only when no file name matched.
                MsgBox("Errore: il file .\Resources\_RESOURCES_MAP.inc non è valido ", MsgBoxStyle.Critical)

            Else
                MsgBox("Errore: la directory .\Resouces non trovata !", MsgBoxStyle.Critical)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try

    End Function

    ''' <summary>
    ''' Builds the global resource, parameter, function and group arrays from the map text in three
    ''' passes: collect keys, fill the other fields by key, then validate and convert to decimal.
    ''' Lines must end with CR LF, so a file with LF only is read as one line. The first error is
    ''' shown in a message box and the function returns False, leaving the arrays partly filled.
    ''' </summary>
    Function Mappa_Risorse(ByVal StringaRisorse As String) As Boolean
        'Analizzo il file di risorse allo scopo di mappare le risorse disponibili

        'Vettore del contenuto delle risorse
        Dim res_content() As String = Split(StringaRisorse, ControlChars.CrLf)

        'Variabili locali
        Dim Res_Area As String = ""        'Area dele risorse in analisi
        Dim Ris_Count As Integer = 0       'Conta delle risorse
        Dim Prm_Count As Integer = 0       'Conta dei parametri
        Dim DI_F_Count As Integer = 0      'Conta delle funzioni digitali in ingresso
        Dim DO_F_Count As Integer = 0      'Conta delle funzioni digitali in uscita
        Dim AI_F_Count As Integer = 0      'Conta delle funzioni analogiche in ingresso

        Dim Msg_Errore As String = ""      'Messaggio di errore della mappatura

        'Resetto le risorse
        Erase Application_Resources
        Erase Application_Parameters
        Erase Application_DigitalInputFunctions
        Erase Application_DigitalOutputFunctions
        Erase Application_AnalogInputFunctions

        'Passo 1: Leggo le risorse, i parametri e le funzioni e li mappo.

        For indice As Integer = 0 To res_content.Count - 1          'Analizzo ogni linea del file

            ' DoEvents lets UI events run while the global arrays are erased or half filled.
            Application.DoEvents()

            Dim riga As String = res_content(indice)
            Dim Temp As String = ""            'Variabiile temporanea

            If String.IsNullOrEmpty(riga) = False Then          'La linea non deve essere vuota
                ' Resource and parameter keys are read only between a ";<X>" start line and its
                ' ";<ENDX>" end line, while function keys are read anywhere. A ";<Y>" line inside
                ' an open area is ignored.
                If String.IsNullOrEmpty(Res_Area) Then          'Marcatore di inizio ?

                    If riga.StartsWith(";<") Then
                        Res_Area = (Mid(riga, 3))
                        ' This takes the text between ";<" and the first ">", so ";<ABC>" gives
                        ' "ABC". Without a ">", Mid gets length -1 and the exception goes to the
                        ' caller.
                        Res_Area = Mid(Res_Area, 1, InStr(Res_Area, ">") - 1)       'Ha trovato un'inizio area risorse
                    End If

                Else 'cerca il marcatore di fine

                    ' Mid(riga, 6) drops ";<END", so ";<ENDABC>" closes area "ABC", and any other
                    ' name stops the mapping.
                    If riga.StartsWith(";<END") Then
                        Temp = (Mid(riga, 6))
                        Temp = Mid(Temp, 1, InStr(Temp, ">") - 1)
                        If Temp <> Res_Area Then 'errore marcatore di fine area
                            Msg_Errore = "Errore marcatore fine area (Area=" & Res_Area & ", EndBlock=" & Temp & ")."
                            GoTo Errore_Mappa
                        Else
                            Res_Area = "" 'non sto mappando risorse
                        End If
                    End If

                    If riga.StartsWith("RKEY_") Then               'Ha trovato un nome di risorsa

                        ' Each entry grows the array by one. Ris_Count is the next free index and
                        ' is stored in tag, so tag always equals the index.
                        ReDim Preserve Application_Resources(Ris_Count)

                        'Ci siamo: carico le informazioni
                        Application_Resources(Ris_Count).tag = Ris_Count                                                                            'Assegno una chiave fissa alla risorsa

                        Application_Resources(Ris_Count).ResArea = Res_Area                                                                        'Memorizzo l'area dell'informazione trovata
                        Temp = Mid(riga, 6)
                        ' The key is the text between the 5-character prefix and the first "#".
                        ' Example: "RKEY_ABC#RW" gives "ABC", and the permission is the two
                        ' characters after the "#", "RW".
                        Temp = Mid(Temp, 1, InStr(Temp, "#") - 1)
                        Application_Resources(Ris_Count).ResKey = Temp                                                                              'Memorizzo la chiave della risora
                        Application_Resources(Ris_Count).ResPerm = Mid(riga, InStr(riga, "#") + 1, 2)                                               'Memorizzo l'informazione del codice permesso
                        Application_Resources(Ris_Count).ResStartAddress = StrToDecStr(riga, 3, False)                                              'Memorizzo lo STARTADDRESS convertendolo dall'HEX al Decimale
                        Ris_Count += 1                                                                                                              'Passo alla risora successiva

                    End If

                    ' This is the same test as StartsWith("PKEY_").
                    Temp = Mid(riga, 1, 5)
                    If Temp = "PKEY_" Then  'Ha trovato un nome di Parametro

                        ReDim Preserve Application_Parameters(Prm_Count)

                        'Ci siamo: carico le informazioni
                        Application_Parameters(Prm_Count).tag = Prm_Count  'Assegno una chiave fissa al Parametro

                        Application_Parameters(Prm_Count).Area = Res_Area                                                                               'Memorizzo l'area dell'informazione trovata
                        Temp = Mid(riga, 6)
                        Temp = Mid(Temp, 1, InStr(Temp, "#") - 1)
                        Application_Parameters(Prm_Count).Key = Temp                                                                                     'Memorizzo la chiave della risora
                        Application_Parameters(Prm_Count).Perm = Mid(riga, InStr(riga, "#") + 1, 2)                                                       'Memorizzo l'informazione del codice permesso
                        Application_Parameters(Prm_Count).StartAddress = StrToDecStr(riga, 3, False)                                                      'Memorizzo lo STARTADDRESS convertendolo dall'HEX al Decimale
                        Prm_Count += 1                                                                                                                    'Passo alla risora successiva

                    End If

                End If


                'Ha trovato un nome di Funzione digitale in ingresso

                If riga.StartsWith("FDIK_") Then

                    ' Function entries are taken whether or not an area is open.
                    ReDim Preserve Application_DigitalInputFunctions(DI_F_Count)

                    'Ci siamo: carico le informazioni
                    Application_DigitalInputFunctions(DI_F_Count).tag = DI_F_Count  'Assegno una chiave fissa alla funzione digitale in ingresso

                    Temp = Mid(riga, 6)
                    Temp = Mid(Temp, 1, InStr(Temp, "#") - 1)
                    Application_DigitalInputFunctions(DI_F_Count).Key = Temp        'Memorizzo la chiave della funzione digitale in ingresso
                    Application_DigitalInputFunctions(DI_F_Count).Code = StrToDecStr(riga, 3, False)    'Memorizzo lo STARTADDRESS convertendolo dall'HEX al Decimale
                    DI_F_Count += 1                                                 'Passo alla risora successiva
                End If

                'Ha trovato un nome di Funzione digitale in uscita

                If riga.StartsWith("FDOK_") Then

                    ReDim Preserve Application_DigitalOutputFunctions(DO_F_Count)

                    'Ci siamo: carico le informazioni
                    Application_DigitalOutputFunctions(DO_F_Count).tag = DO_F_Count  'Assegno una chiave fissa alla funzione digitale in uscita

                    Temp = Mid(riga, 6)
                    Temp = Mid(Temp, 1, InStr(Temp, "#") - 1)
                    Application_DigitalOutputFunctions(DO_F_Count).Key = Temp        'Memorizzo la chiave della funzione digitale in uscita
                    Application_DigitalOutputFunctions(DO_F_Count).Code = StrToDecStr(riga, 3, False)    'Memorizzo lo STARTADDRESS convertendolo dall'HEX al Decimale
                    DO_F_Count += 1                                                 'Passo alla risora successiva
                End If

                'Ha trovato un nome di Funzione analogica in ingresso

                If riga.StartsWith("FAIK_") Then

                    ReDim Preserve Application_AnalogInputFunctions(AI_F_Count)

                    'Ci siamo: carico le informazioni
                    Application_AnalogInputFunctions(AI_F_Count).tag = AI_F_Count  'Assegno una chiave fissa alla funzione analogica in ingresso

                    Temp = Mid(riga, 6)
                    Temp = Mid(Temp, 1, InStr(Temp, "#") - 1)
                    Application_AnalogInputFunctions(AI_F_Count).Key = Temp        'Memorizzo la chiave della funzione analogica in ingresso
                    Application_AnalogInputFunctions(AI_F_Count).Code = StrToDecStr(riga, 3, False)    'Memorizzo lo STARTADDRESS convertendolo dall'HEX al Decimale
                    AI_F_Count += 1                                                 'Passo alla risora successiva
                End If

            End If

        Next

        ' At least one resource and one parameter are required; the function lists may be empty,
        ' and they then stay Nothing and are skipped.
        If Application_Resources Is Nothing Then
            Msg_Errore = "Nessuna risorsa trovata."
            GoTo Errore_Mappa
        End If

        If Application_Parameters Is Nothing Then
            Msg_Errore = "Nessun parametro trovato."
            GoTo Errore_Mappa
        End If

        'Passo 2: Completo il mapping delle risorse e dei parametri

        'Leggo tutte le restanti informazioni
        For i As Integer = 0 To Application_Resources.Count - 1

            Application.DoEvents()

            ' The second pass rescans the whole file for each key, so its cost grows with keys
            ' times lines. When a field appears twice, the later line wins.
            Dim RKEY As String = Application_Resources(i).ResKey
            For indx As Integer = 0 To res_content.Count - 1

                Application.DoEvents()

                Dim riga As String = res_content(indx)
                If String.IsNullOrEmpty(riga) = False Then  'La linea non deve essere vuota

                    If riga.StartsWith("RLEN_" + RKEY) Then
                        ' StartsWith alone would let key "AB" match a line starting "RLEN_ABC#".
                        ' Comparing the text up to the first "#" makes the match exact.
                        If Mid(riga, 6, InStr(riga, "#") - 6) = RKEY Then    'La risora cercata
                            Dim startAddress As UInteger = CInt(Application_Resources(i).ResStartAddress)
                            Dim LenRes As UInteger = CInt(StrToDecStr(riga, 3, False))
                            ' The end address is inclusive: start 256 with length 16 gives 271.
                            Application_Resources(i).ResEndAddress = CStr((startAddress + LenRes) - 1).Trim

                        End If
                    End If

                    If riga.StartsWith("RDIV_" + RKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = RKEY Then    'La risora cercata
                            Application_Resources(i).ResDivSegments = StrToDecStr(riga, 3, False)
                        End If
                    End If

                    If riga.StartsWith("RIDA_" + RKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = RKEY Then    'La risora cercata
                            Application_Resources(i).ResIDNum = StrToDecStr(riga, 3, False)
                        End If
                    End If

                    If riga.StartsWith("RDES_" + RKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = RKEY Then    'La risora cercata
                            Application_Resources(i).ResTitle = Mid(riga, InStr(riga, ";") + 1).Trim
                        End If
                    End If

                    If riga.StartsWith("RGRP_" + RKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = RKEY Then    'La risora cercata
                            Application_Resources(i).ResGroup = Mid(riga, InStr(riga, "#") + 1)
                            ' The group is the field between the first and second "#". Without a
                            ' second "#", Mid gets length -1 and raises an exception.
                            Application_Resources(i).ResGroup = Mid(Application_Resources(i).ResGroup, 1, InStr(Application_Resources(i).ResGroup, "#") - 1)
                        End If
                    End If

                    If riga.StartsWith("ROPT_" + RKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = RKEY Then    'La risora cercata
                            Dim Temp1 As String = Mid(riga, InStr(riga, "#") + 1)
                            Temp1 = Mid(Temp1, 1, InStr(Temp1, "#") - 1)
                            ' Only "Y", in either case, marks the resource optional.
                            If UCase(Temp1) = "Y" Then
                                Application_Resources(i).ResOptional = True
                            Else
                                Application_Resources(i).ResOptional = False
                            End If
                        End If
                    End If

                End If
            Next

        Next

        'Leggo tutte le restanti informazioni
        For i As Integer = 0 To Application_Parameters.Count - 1

            Application.DoEvents()

            Dim PKEY As String = Application_Parameters(i).Key
            For indx As Integer = 0 To res_content.Count - 1

                Application.DoEvents()

                Dim riga As String = res_content(indx)
                If String.IsNullOrEmpty(riga) = False Then  'La linea non deve essere vuota

                    If riga.StartsWith("PIDP_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ' These fields hold the whole source line for now; pass 3 converts
                            ' them to decimal text and overwrites them.
                            Application_Parameters(i).IDNum = riga
                        End If
                    End If

                    If riga.StartsWith("PMIN_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            Application_Parameters(i).Min = riga
                        End If
                    End If
                    If riga.StartsWith("PMAX_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            Application_Parameters(i).Max = riga
                        End If
                    End If
                    If riga.StartsWith("PLEN_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            Application_Parameters(i).Len = riga
                        End If
                    End If
                    If riga.StartsWith("PDEF_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            Application_Parameters(i).Default = riga
                        End If
                    End If
                    If riga.StartsWith("PSTP_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            Application_Parameters(i).StepReg = riga
                        End If
                    End If
                    If riga.StartsWith("PSGN_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            Application_Parameters(i).Signed = riga
                        End If
                    End If
                    If riga.StartsWith("PTYP_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ' The type is the three characters after the first "#", checked later
                            ' against NUM and FLG.
                            Application_Parameters(i).Type = Mid(riga, InStr(riga, "#") + 1, 3)
                        End If
                    End If
                    If riga.StartsWith("PDES_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            Application_Parameters(i).Des = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If
                    If riga.StartsWith("PGRP_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            Application_Parameters(i).Group = Mid(riga, InStr(riga, "#") + 1)
                            Application_Parameters(i).Group = Mid(Application_Parameters(i).Group, 1, InStr(Application_Parameters(i).Group, "#") - 1)
                        End If
                    End If

                    If riga.StartsWith("PB00_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ' Each PBnn line resizes BitDesc to nn+1 entries, so the lines must
                            ' come in ascending bit order for every description to be kept.
                            ReDim Preserve Application_Parameters(i).BitDesc(0)
                            Application_Parameters(i).BitDesc(0) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB01_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(1)
                            Application_Parameters(i).BitDesc(1) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB02_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(2)
                            Application_Parameters(i).BitDesc(2) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB03_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(3)
                            Application_Parameters(i).BitDesc(3) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB04_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(4)
                            Application_Parameters(i).BitDesc(4) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB05_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(5)
                            Application_Parameters(i).BitDesc(5) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB06_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(6)
                            Application_Parameters(i).BitDesc(6) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB07_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(7)
                            Application_Parameters(i).BitDesc(7) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB08_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(8)
                            Application_Parameters(i).BitDesc(8) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB09_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(9)
                            Application_Parameters(i).BitDesc(9) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB10_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(10)
                            Application_Parameters(i).BitDesc(10) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB11_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(11)
                            Application_Parameters(i).BitDesc(11) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("PB12_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(12)
                            Application_Parameters(i).BitDesc(12) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If
                    If riga.StartsWith("PB13_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(13)
                            Application_Parameters(i).BitDesc(13) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If
                    If riga.StartsWith("PB14_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(14)
                            Application_Parameters(i).BitDesc(14) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If
                    If riga.StartsWith("PB15_" + PKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = PKEY Then    'Il Parametro cercato
                            ReDim Preserve Application_Parameters(i).BitDesc(15)
                            Application_Parameters(i).BitDesc(15) = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If


                End If
            Next

        Next


        'Passo 3: verifico la completezza dei parametri mappati
        '=======================================================

        For Each Risorse As Resource In Application_Resources                       'verifico tutte le risorse previste

            Application.DoEvents()

            If Risorse.ResArea Is Nothing Then
                Msg_Errore = "Valore mancante per <" + Risorse.ResKey + "> nel campo <AREA>."
                GoTo Errore_Mappa
            End If

            If Risorse.ResKey Is Nothing Then
                Msg_Errore = "Valore mancante per <" + Risorse.ResKey + "> nel campo <KEY>."
                GoTo Errore_Mappa
            End If

            If Risorse.ResIDNum Is Nothing Then
                Msg_Errore = "Valore mancante per <" + Risorse.ResKey + "> nel campo <ID>."
                GoTo Errore_Mappa
            End If

            If String.IsNullOrEmpty(Risorse.ResGroup) Then
                Msg_Errore = "Valore mancante per <" + Risorse.ResKey + "> nel campo <GROUP>."
                GoTo Errore_Mappa
            End If

            If String.IsNullOrEmpty(Risorse.ResPerm) Then
                Msg_Errore = "Valore mancante per <" + Risorse.ResKey + "> nel campo <PERMISSION>."
                GoTo Errore_Mappa
            End If

            ' Resources accept only RW or SY, while parameters also accept GP.
            If Risorse.ResPerm <> "RW" And Risorse.ResPerm <> "SY" Then
                Msg_Errore = "<PERMISSION> sconosciuto per <" + Risorse.ResKey + ">."
                GoTo Errore_Mappa
            End If

            If Risorse.ResStartAddress Is Nothing Then
                Msg_Errore = "Valore mancante per <" + Risorse.ResKey + "> nel campo <STARTADDRESS>."
                GoTo Errore_Mappa
            End If

            If Risorse.ResEndAddress Is Nothing Then
                Msg_Errore = "Valore mancante per <" + Risorse.ResKey + "> nel campo <ENDADDRESS>."
                GoTo Errore_Mappa
            End If

            If Risorse.ResTitle Is Nothing Then
                Msg_Errore = "Valore mancante per <" + Risorse.ResKey + "> nel campo <TITLE>."
                GoTo Errore_Mappa
            End If

            If Risorse.ResDivSegments Is Nothing Then
                Msg_Errore = "Valore mancante per <" + Risorse.ResKey + "> nel campo <DIVSEGMENT>."
                GoTo Errore_Mappa
            End If
        Next

        'verifico l'uniformità degli ID
        Dim ID_Tabella() As UInteger = Nothing
        Dim Index_Tabella As Integer = 0
        Dim id_num As UInteger
        For indx As Integer = 0 To Application_Resources.Count - 1

            Application.DoEvents()

            ' The ID is converted implicitly to UInteger, so "10" and "010" count as the same ID,
            ' and non-numeric text raises an exception.
            id_num = Application_Resources(indx).ResIDNum                          'leggo l'ID
            If ID_Tabella IsNot Nothing Then

                For conta As Integer = 0 To ID_Tabella.Count - 1
                    Application.DoEvents()
                    If id_num = ID_Tabella(conta) Then
                        Msg_Errore = "ID duplicato per <" + Application_Resources(indx).ResKey + "> (" + CStr(id_num).Trim + ")."
                        GoTo Errore_Mappa
                    End If
                Next
            End If

            ' The table grows by one entry per ID; Index_Tabella is its next free index.
            ReDim Preserve ID_Tabella(Index_Tabella)  'Salvo per il successivo controllo
            Index_Tabella += 1
            ID_Tabella(ID_Tabella.Count - 1) = id_num
        Next


        'verifico i campi obbligatori dei Parametri
        For Each Parametro As Parameter In Application_Parameters

            Application.DoEvents()

            ' Parametro is a copy of the array element, so converted values are written back
            ' through tag, which equals the array index. LEN is decoded first because its decimal
            ' value is passed when decoding MAX, MIN and DEFAULT.
            Dim LEN_str As String = StrToDecStr(Parametro.Len, 1, False)
            If String.IsNullOrEmpty(LEN_str) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <LEN>."
                GoTo Errore_Mappa
            Else
                Application_Parameters(Parametro.tag).Len = LEN_str  'memorizzo la lunghezza decimale
            End If

            If String.IsNullOrEmpty(Parametro.Type) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <TYPE>."
                GoTo Errore_Mappa
            Else
                If Parametro.Type <> "NUM" And Parametro.Type <> "FLG" Then
                    Msg_Errore = "Parametri: <TYPE> sconosciuto per <" + Parametro.Key + ">."
                    GoTo Errore_Mappa
                End If
            End If

            If String.IsNullOrEmpty(Parametro.Perm) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <PERMISSION>."
                GoTo Errore_Mappa
            Else
                If Parametro.Perm <> "RW" And Parametro.Perm <> "SY" And Parametro.Perm <> "GP" Then
                    Msg_Errore = "Parametri: <PERMISSION> sconosciuto per <" + Parametro.Key + ">."
                    GoTo Errore_Mappa
                End If
            End If

            ' FLG parameters skip the SIGNED field and are stored as "0". isSigned below converts
            ' this text to Boolean: "0" is False and any other number is True.
            Dim SGN_str As String = "0"
            If Parametro.Type = "NUM" Then
                SGN_str = StrToDecStr(Parametro.Signed, 1, False)
                If String.IsNullOrEmpty(SGN_str) Then
                    Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <SIGNED>."
                    GoTo Errore_Mappa
                Else
                    Application_Parameters(Parametro.tag).Signed = SGN_str  'memorizzo il segno
                End If
            Else
                Application_Parameters(Parametro.tag).Signed = SGN_str  'memorizzo il segno
            End If

            'Stabilisco se il parametro ha segno
            Dim isSigned As Boolean = SGN_str

            'Traduco i VAL_MAX, VAL_MIN e VAL_DEF in formato decimale
            Dim VAL_MAX_str As String = StrToDecStr(Parametro.Max, LEN_str, isSigned)
            If String.IsNullOrEmpty(VAL_MAX_str) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <MAX>."
                GoTo Errore_Mappa
            Else
                Application_Parameters(Parametro.tag).Max = VAL_MAX_str  'memorizzo il VAL_MAX decimale
            End If

            Dim VAL_MIN_str As String = StrToDecStr(Parametro.Min, LEN_str, isSigned)
            If String.IsNullOrEmpty(VAL_MIN_str) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <MIN>."
                GoTo Errore_Mappa
            Else
                Application_Parameters(Parametro.tag).Min = VAL_MIN_str  'memorizzo il VAL_MIN decimale
            End If

            ' Equal Min and Max are allowed, and the default must lie between Min and Max
            ' inclusive.
            If CInt(VAL_MAX_str) < CInt(VAL_MIN_str) Then
                Msg_Errore = "Parameter <" + Parametro.Key + ">: il valore Min (" + VAL_MIN_str + ") è maggiore del valore Max (" + VAL_MAX_str + ")."
                GoTo Errore_Mappa
            End If

            Dim VAL_DEF_str As String = StrToDecStr(Parametro.Default, LEN_str, isSigned)
            If String.IsNullOrEmpty(VAL_DEF_str) Then
                Msg_Errore = "Parametri: Valore mancante o errato per <" + Parametro.Key + "> nel campo <DEFAULT>."
                GoTo Errore_Mappa
            Else
                If CInt(VAL_DEF_str) >= CInt(VAL_MIN_str) And CInt(VAL_DEF_str) <= CInt(VAL_MAX_str) Then
                    Application_Parameters(Parametro.tag).Default = VAL_DEF_str  'memorizzo il VAL_DEF decimale
                Else
                    Msg_Errore = "Parameter <" + Parametro.Key + ">: il valore di fabbrica (" + VAL_DEF_str + ") non è nell'intervallo Min(" + VAL_MIN_str + ") - Max (" + VAL_MAX_str + ")."
                    GoTo Errore_Mappa
                End If
            End If

            Dim STEP_str As String = StrToDecStr(Parametro.StepReg, 2, False)
            If String.IsNullOrEmpty(STEP_str) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <STEP>."
                GoTo Errore_Mappa
            Else
                Application_Parameters(Parametro.tag).StepReg = STEP_str  'memorizzo il regitro Step decimale  (/256)
            End If

            Dim ID_str As String = StrToDecStr(Parametro.IDNum, 3, False)
            If String.IsNullOrEmpty(ID_str) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <ID>."
                GoTo Errore_Mappa
            Else
                Application_Parameters(Parametro.tag).IDNum = ID_str  'memorizzo il ID
            End If

            If String.IsNullOrEmpty(Parametro.Area) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <AREA>."
                GoTo Errore_Mappa
            End If
            If String.IsNullOrEmpty(Parametro.Key) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <KEY>."
                GoTo Errore_Mappa
            End If
            If String.IsNullOrEmpty(Parametro.Group) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <GROUP>."
                GoTo Errore_Mappa
            End If
            If String.IsNullOrEmpty(Parametro.StartAddress) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <STARTADDRESS>."
                GoTo Errore_Mappa
            End If
            If String.IsNullOrEmpty(Parametro.Type) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <TYPE>."
                GoTo Errore_Mappa
            End If
            If String.IsNullOrEmpty(Parametro.Des) Then
                Msg_Errore = "Parametri: Valore mancante per <" + Parametro.Key + "> nel campo <DESCRIPTION>."
                GoTo Errore_Mappa
            End If

            ' A CurVal of "?" marks a value not yet read, and an empty NewVal means there is
            ' nothing to write.
            Application_Parameters(Parametro.tag).NewVal = ""                       'Imposto a vuoto il nuovo valore
            Application_Parameters(Parametro.tag).CurVal = "?"                      'Imposto a ? il valore attuale

        Next

        'verifico l'uniformità dei parametri ID
        ID_Tabella = Nothing
        Index_Tabella = 0
        ' The ID table is cleared first, so parameter IDs must be unique only among parameters and
        ' may repeat a resource ID.
        For indx As Integer = 0 To Application_Parameters.Count - 1

            Application.DoEvents()

            id_num = Application_Parameters(indx).IDNum                         'leggo l'ID

            If ID_Tabella IsNot Nothing Then
                For conta As Integer = 0 To ID_Tabella.Count - 1
                    If id_num = ID_Tabella(conta) Then
                        Msg_Errore = "Parametro ID è duplicato per <" + Application_Parameters(indx).Key + "> (" + CStr(id_num).Trim + ")."
                        GoTo Errore_Mappa
                    End If
                Next
            End If

            ReDim Preserve ID_Tabella(Index_Tabella)  'Salvo per il successivo controllo
            Index_Tabella += 1
            ID_Tabella(ID_Tabella.Count - 1) = id_num
        Next

        'Funzioni digitali di ingresso

        If Application_DigitalInputFunctions IsNot Nothing Then

            For indx As Integer = 0 To Application_DigitalInputFunctions.Count - 1

                Application.DoEvents()

                Dim FKEY As String = Application_DigitalInputFunctions(indx).Key
                For indy As Integer = 0 To res_content.Count - 1

                    Application.DoEvents()

                    Dim riga As String = res_content(indy)


                    If riga.StartsWith("FDII_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato
                            Application_DigitalInputFunctions(indx).IDNum = riga
                        End If
                    End If

                    If riga.StartsWith("FDID_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato
                            Application_DigitalInputFunctions(indx).Des = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("FDIM_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato
                            Application_DigitalInputFunctions(indx).MsgNum = riga
                        End If
                    End If

                    If riga.StartsWith("FDIG_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato

                            ' The group numbers are the "#"-separated fields before the first ";";
                            ' field 0 holds prefix and key and is skipped. Each goes through CInt,
                            ' so "007" is stored as "7" and non-numeric text raises an exception.
                            ' Without a ";", Mid gets length -1 and raises an exception.
                            Dim Groups As String = Mid(riga, 1, InStr(riga, ";") - 1).Trim()
                            Dim GroupList() As String = Split(Groups, "#")
                            Dim index As Integer = 0

                            For indz As Integer = 1 To GroupList.Count - 1
                                Application.DoEvents()
                                If String.IsNullOrEmpty(GroupList(indz)) = False Then
                                    ReDim Preserve Application_DigitalInputFunctions(indx).Groups(index)
                                    Application_DigitalInputFunctions(indx).Groups(index) = CStr(CInt(GroupList(indz))).Trim()   'Imposto il gruppo
                                    index += 1
                                End If
                            Next
                        End If
                    End If

                    If riga.StartsWith("FDIP_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato
                            ' The text after the first "#" picks the target: DLYON, DLYOF or
                            ' CONFIG, then K for a constant or P for a pointer. The whole line is
                            ' stored and decoded further down.
                            Dim Cfg As String = Mid(riga, InStr(riga, "#") + 1).Trim()
                            If Cfg.StartsWith("DLYON#K") Then Application_DigitalInputFunctions(indx).KDelayOn = riga
                            If Cfg.StartsWith("DLYON#P") Then Application_DigitalInputFunctions(indx).DelayOn_Pointer = riga
                            If Cfg.StartsWith("DLYOF#K") Then Application_DigitalInputFunctions(indx).KDelayOff = riga
                            If Cfg.StartsWith("DLYOF#P") Then Application_DigitalInputFunctions(indx).DelayOff_Pointer = riga
                            If Cfg.StartsWith("CONFIG#K") Then Application_DigitalInputFunctions(indx).KConfig = riga
                            If Cfg.StartsWith("CONFIG#P") Then Application_DigitalInputFunctions(indx).Config_Pointer = riga
                        End If
                    End If
                Next
            Next

            'Verifico la completezza dei dati delle funzioni digitali presenti
            For Each Funzione As DI_AppFunction In Application_DigitalInputFunctions

                Application.DoEvents()

                If String.IsNullOrEmpty(Funzione.Key) Then
                    Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <KEY> field."
                    GoTo Errore_Mappa
                End If

                If String.IsNullOrEmpty(Funzione.Code) Then
                    Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <CODE> field."
                    GoTo Errore_Mappa
                End If

                If String.IsNullOrEmpty(Funzione.Des) Then
                    Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <DESCRIPTION> field."
                    GoTo Errore_Mappa
                End If

                Dim ID_str As String = StrToDecStr(Funzione.IDNum, 3, False)
                If String.IsNullOrEmpty(ID_str) Then
                    Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <ID> field."
                    GoTo Errore_Mappa
                Else
                    Application_DigitalInputFunctions(Funzione.tag).IDNum = ID_str                          'memorizzo il ID
                End If

                Dim MSG_str As String = StrToDecStr(Funzione.MsgNum, 1, False)
                If String.IsNullOrEmpty(MSG_str) Then
                    Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <MESSAGENUMBER> field."
                    GoTo Errore_Mappa
                Else
                    Application_DigitalInputFunctions(Funzione.tag).MsgNum = MSG_str        'memorizzo il Numero Messaggio
                End If

                ' Delay on, delay off and config each need a constant or a pointer. When both are
                ' given only the constant is decoded, and the pointer keeps its raw line.
                If String.IsNullOrEmpty(Application_DigitalInputFunctions(Funzione.tag).KDelayOn) And String.IsNullOrEmpty(Application_DigitalInputFunctions(Funzione.tag).DelayOn_Pointer) Then
                    Msg_Errore = "Digital Input Function: Missing field <PARAMETER#DLYON> for <" + Funzione.Key + ">."
                    GoTo Errore_Mappa
                End If
                If String.IsNullOrEmpty(Application_DigitalInputFunctions(Funzione.tag).KDelayOn) = False Then
                    Dim value As String = StrToDecStr(Funzione.KDelayOn, 2, False)
                    If String.IsNullOrEmpty(value) Then
                        Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <PARAMETER#DLYON#K#> field."
                        GoTo Errore_Mappa
                    Else
                        Application_DigitalInputFunctions(Funzione.tag).KDelayOn = value                       'memorizzo il ritardo di attivazione
                    End If
                Else
                    Dim value As String = StrToDecStr(Funzione.DelayOn_Pointer, 2, False)
                    If String.IsNullOrEmpty(value) Then
                        Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <PARAMETER#DLYON#P#> field."
                        GoTo Errore_Mappa
                    Else
                        Application_DigitalInputFunctions(Funzione.tag).DelayOn_Pointer = value                       'memorizzo il Numero di indirizzazione
                    End If
                End If

                If String.IsNullOrEmpty(Application_DigitalInputFunctions(Funzione.tag).KDelayOff) And String.IsNullOrEmpty(Application_DigitalInputFunctions(Funzione.tag).DelayOff_Pointer) Then
                    Msg_Errore = "Digital Input Function: Missing field <PARAMETER#DLYOF> for <" + Funzione.Key + ">."
                    GoTo Errore_Mappa
                End If
                If String.IsNullOrEmpty(Application_DigitalInputFunctions(Funzione.tag).KDelayOff) = False Then
                    Dim value As String = StrToDecStr(Funzione.KDelayOff, 2, False)
                    If String.IsNullOrEmpty(value) Then
                        Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <PARAMETER#DLYOF#K#> field."
                        GoTo Errore_Mappa
                    Else
                        Application_DigitalInputFunctions(Funzione.tag).KDelayOff = value       'memorizzo il ritardo di disattivazione
                    End If
                Else
                    Dim value As String = StrToDecStr(Funzione.DelayOff_Pointer, 2, False)
                    If String.IsNullOrEmpty(value) Then
                        Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <PARAMETER#DLYOF#P#> field."
                        GoTo Errore_Mappa
                    Else
                        Application_DigitalInputFunctions(Funzione.tag).DelayOff_Pointer = value       'memorizzo il Numero di indirizzazione
                    End If
                End If

                If String.IsNullOrEmpty(Application_DigitalInputFunctions(Funzione.tag).KConfig) And String.IsNullOrEmpty(Application_DigitalInputFunctions(Funzione.tag).Config_Pointer) Then
                    Msg_Errore = "Digital Input Function: Missing field <PARAMETER#CONFIG> for <" + Funzione.Key + ">."
                    GoTo Errore_Mappa
                End If

                If String.IsNullOrEmpty(Application_DigitalInputFunctions(Funzione.tag).KConfig) = False Then
                    Dim value As String = StrToDecStr(Funzione.KConfig, 1, False)
                    If String.IsNullOrEmpty(value) Then
                        Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <PARAMETER#CONFIG#K#> field."
                        GoTo Errore_Mappa
                    Else
                        Application_DigitalInputFunctions(Funzione.tag).KConfig = value       'memorizzo la configurazione
                    End If
                Else
                    Dim value As String = StrToDecStr(Funzione.Config_Pointer, 1, False)
                    If String.IsNullOrEmpty(value) Then
                        Msg_Errore = "Digital Input Function: Missing value for <" + Funzione.Key + "> in <PARAMETER#CONFIG#P#> field."
                        GoTo Errore_Mappa
                    Else
                        Application_DigitalInputFunctions(Funzione.tag).Config_Pointer = value       'memorizzo il Numero di indirizzazione
                    End If
                End If

            Next


            'verifico l'uniformità degli ID delle funzioni
            ID_Tabella = Nothing
            ' Each function kind has its own ID table, so IDs need to be unique only within
            ' digital inputs.
            Index_Tabella = 0
            For indx As Integer = 0 To Application_DigitalInputFunctions.Count - 1

                Application.DoEvents()

                id_num = Application_DigitalInputFunctions(indx).IDNum  'leggo l'ID
                If ID_Tabella IsNot Nothing Then

                    For conta As Integer = 0 To ID_Tabella.Count - 1
                        If id_num = ID_Tabella(conta) Then
                            Msg_Errore = "Duplicate Digital Input Function ID for <" + Application_DigitalInputFunctions(indx).Key + "> (" + CStr(id_num).Trim + ")."
                            GoTo Errore_Mappa
                        End If
                    Next
                End If

                ReDim Preserve ID_Tabella(Index_Tabella)  'Salvo per il successivo controllo
                Index_Tabella += 1
                ID_Tabella(ID_Tabella.Count - 1) = id_num
            Next


        End If

        'Funzioni digitali di uscita

        If Application_DigitalOutputFunctions IsNot Nothing Then

            For indx As Integer = 0 To Application_DigitalOutputFunctions.Count - 1

                Application.DoEvents()

                Dim FKEY As String = Application_DigitalOutputFunctions(indx).Key
                For indy As Integer = 0 To res_content.Count - 1

                    Application.DoEvents()

                    Dim riga As String = res_content(indy)


                    If riga.StartsWith("FDOI_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato
                            Application_DigitalOutputFunctions(indx).IDNum = riga
                        End If
                    End If

                    If riga.StartsWith("FDOD_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato
                            Application_DigitalOutputFunctions(indx).Des = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("FDOM_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato
                            Application_DigitalOutputFunctions(indx).MsgNum = riga
                        End If
                    End If

                    If riga.StartsWith("FDOG_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato

                            ' The group list has the same format as FDIG_: numeric fields after
                            ' the key, before the first ";".
                            Dim Groups As String = Mid(riga, 1, InStr(riga, ";") - 1).Trim()
                            Dim GroupList() As String = Split(Groups, "#")
                            Dim index As Integer = 0
                            For indz As Integer = 1 To GroupList.Count - 1
                                Application.DoEvents()
                                If String.IsNullOrEmpty(GroupList(indz)) = False Then
                                    ReDim Preserve Application_DigitalOutputFunctions(indx).Groups(index)
                                    Application_DigitalOutputFunctions(indx).Groups(index) = CStr(CInt(GroupList(indz))).Trim()   'Imposto il gruppo
                                    index += 1
                                End If
                            Next
                        End If
                    End If

                Next
            Next

            'Verifico la completezza dei dati delle funzioni digitali presenti
            For Each Funzione As DO_AppFunction In Application_DigitalOutputFunctions

                Application.DoEvents()

                If String.IsNullOrEmpty(Funzione.Key) Then
                    Msg_Errore = "Digital Output Function: Missing value for <" + Funzione.Key + "> in <KEY> field."
                    GoTo Errore_Mappa
                End If

                If String.IsNullOrEmpty(Funzione.Code) Then
                    Msg_Errore = "Digital Output Function: Missing value for <" + Funzione.Key + "> in <CODE> field."
                    GoTo Errore_Mappa
                End If

                If String.IsNullOrEmpty(Funzione.Des) Then
                    Msg_Errore = "Digital Output Function: Missing value for <" + Funzione.Key + "> in <DESCRIPTION> field."
                    GoTo Errore_Mappa
                End If

                Dim ID_str As String = StrToDecStr(Funzione.IDNum, 3, False)
                If String.IsNullOrEmpty(ID_str) Then
                    Msg_Errore = "Digital Output Function: Missing value for <" + Funzione.Key + "> in <ID> field."
                    GoTo Errore_Mappa
                Else
                    Application_DigitalOutputFunctions(Funzione.tag).IDNum = ID_str                          'memorizzo il ID
                End If

                Dim MSG_str As String = StrToDecStr(Funzione.MsgNum, 1, False)
                If String.IsNullOrEmpty(MSG_str) Then
                    Msg_Errore = "Digital Output Function: Missing value for <" + Funzione.Key + "> in <MESSAGENUMBER> field."
                    GoTo Errore_Mappa
                Else
                    Application_DigitalOutputFunctions(Funzione.tag).MsgNum = MSG_str        'memorizzo il Numero Messaggio
                End If

            Next


            'verifico l'uniformità degli ID delle funzioni
            ID_Tabella = Nothing
            Index_Tabella = 0
            For indx As Integer = 0 To Application_DigitalOutputFunctions.Count - 1

                Application.DoEvents()

                id_num = Application_DigitalOutputFunctions(indx).IDNum  'leggo l'ID
                If ID_Tabella IsNot Nothing Then

                    For conta As Integer = 0 To ID_Tabella.Count - 1
                        If id_num = ID_Tabella(conta) Then
                            Msg_Errore = "Duplicate Digital Output Function ID for <" + Application_DigitalOutputFunctions(indx).Key + "> (" + CStr(id_num).Trim + ")."
                            GoTo Errore_Mappa
                        End If
                    Next
                End If

                ReDim Preserve ID_Tabella(Index_Tabella)  'Salvo per il successivo controllo
                Index_Tabella += 1
                ID_Tabella(ID_Tabella.Count - 1) = id_num
            Next


        End If

        'Funzioni analogiche di ingresso

        If Application_AnalogInputFunctions IsNot Nothing Then

            ' Analog input functions carry only ID, description and message number.
            For indx As Integer = 0 To Application_AnalogInputFunctions.Count - 1

                Application.DoEvents()


                Dim FKEY As String = Application_AnalogInputFunctions(indx).Key
                For indy As Integer = 0 To res_content.Count - 1

                    Application.DoEvents()

                    Dim riga As String = res_content(indy)


                    If riga.StartsWith("FAII_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato
                            Application_AnalogInputFunctions(indx).IDNum = riga
                        End If
                    End If

                    If riga.StartsWith("FAID_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato
                            Application_AnalogInputFunctions(indx).Des = Mid(riga, InStr(riga, ";") + 1).Trim()
                        End If
                    End If

                    If riga.StartsWith("FAIM_" + FKEY) Then
                        If Mid(riga, 6, InStr(riga, "#") - 6) = FKEY Then    'Il Parametro cercato
                            Application_AnalogInputFunctions(indx).MsgNum = riga
                        End If
                    End If

                Next
            Next

            'Verifico la completezza dei dati delle funzioni analogiche presenti
            For Each Funzione As AI_AppFunction In Application_AnalogInputFunctions

                Application.DoEvents()

                If String.IsNullOrEmpty(Funzione.Key) Then
                    Msg_Errore = "Analog Input Function: Missing value for <" + Funzione.Key + "> in <KEY> field."
                    GoTo Errore_Mappa
                End If

                If String.IsNullOrEmpty(Funzione.Code) Then
                    Msg_Errore = "Analog Input Function: Missing value for <" + Funzione.Key + "> in <CODE> field."
                    GoTo Errore_Mappa
                End If

                If String.IsNullOrEmpty(Funzione.Des) Then
                    Msg_Errore = "Analog Input Function: Missing value for <" + Funzione.Key + "> in <DESCRIPTION> field."
                    GoTo Errore_Mappa
                End If

                Dim ID_str As String = StrToDecStr(Funzione.IDNum, 3, False)
                If String.IsNullOrEmpty(ID_str) Then
                    Msg_Errore = "Analog Input Function: Missing value for <" + Funzione.Key + "> in <ID> field."
                    GoTo Errore_Mappa
                Else
                    Application_AnalogInputFunctions(Funzione.tag).IDNum = ID_str                          'memorizzo il ID
                End If

                Dim MSG_str As String = StrToDecStr(Funzione.MsgNum, 1, False)
                If String.IsNullOrEmpty(MSG_str) Then
                    Msg_Errore = "Analog Input Function: Missing value for <" + Funzione.Key + "> in <MESSAGENUMBER> field."
                    GoTo Errore_Mappa
                Else
                    Application_AnalogInputFunctions(Funzione.tag).MsgNum = MSG_str        'memorizzo il Numero Messaggio
                End If

            Next


            'verifico l'uniformità degli ID delle funzioni
            ID_Tabella = Nothing
            Index_Tabella = 0
            For indx As Integer = 0 To Application_AnalogInputFunctions.Count - 1

                Application.DoEvents()

                id_num = Application_AnalogInputFunctions(indx).IDNum  'leggo l'ID
                If ID_Tabella IsNot Nothing Then

                    For conta As Integer = 0 To ID_Tabella.Count - 1
                        Application.DoEvents()
                        If id_num = ID_Tabella(conta) Then
                            Msg_Errore = "Duplicate Analog Input Function ID for <" + Application_AnalogInputFunctions(indx).Key + "> (" + CStr(id_num).Trim + ")."
                            GoTo Errore_Mappa
                        End If
                    Next
                End If

                ReDim Preserve ID_Tabella(Index_Tabella)  'Salvo per il successivo controllo
                Index_Tabella += 1
                ID_Tabella(ID_Tabella.Count - 1) = id_num
            Next


        End If


        'Cerco i gruppi delle risorse note
        'Come prima cosa liste tutti quellie esistenti

        Dim GrouplistRes() As String = Nothing

        'Mi faccio una lista dei nomi dei gruppi
        For Each RisoseGroupin In Application_Resources
            ' Group names are collected in first-seen order, without duplicates.
            Application.DoEvents()
            If GrouplistRes Is Nothing Then
                ReDim GrouplistRes(0)
                GrouplistRes(0) = RisoseGroupin.ResGroup    'Memorizzo il prinmo gruppo di nome
            Else
                If Not GrouplistRes.Contains(RisoseGroupin.ResGroup) Then
                    ReDim Preserve GrouplistRes(GrouplistRes.Count)
                    GrouplistRes(GrouplistRes.Count - 1) = RisoseGroupin.ResGroup       'Memorizzo il gruppo di nome
                End If
            End If
        Next

        'E' ora: creo l'array di puntamento ed indicizzazione dei gruppi di risorse

        ReDim HW_Resources_Group(GrouplistRes.Count - 1)

        ' HW_Resources_Group(i).Index lists, in ascending order, the positions in
        ' Application_Resources of every resource in group GrouplistRes(i). GrouplistRes is not
        ' empty, because at least one resource is required above.
        For indx As Integer = 0 To GrouplistRes.Count - 1

            Application.DoEvents()

            HW_Resources_Group(indx).GroupName = GrouplistRes(indx)           'Imposto il nome del gruppo

            'Cerco ora tutte le risorse con questo nome e la loro posizione
            Dim res_index_find() As UInteger = Nothing
            For indy As Integer = 0 To Application_Resources.Count - 1
                Application.DoEvents()
                Dim Group_in_check As String = Application_Resources(indy).ResGroup
                If Group_in_check = GrouplistRes(indx) Then  'E' il gruppo da indicizzare
                    If res_index_find Is Nothing Then
                        ReDim res_index_find(0)
                        res_index_find(0) = indy
                    Else
                        ReDim Preserve res_index_find(res_index_find.Count)
                        res_index_find(res_index_find.Count - 1) = indy
                    End If
                End If
            Next

            HW_Resources_Group(indx).Index = res_index_find

        Next

        'Mi faccio una lista dei nomi dei gruppi
        Dim GrouplistPrm() As String = Nothing
        For Each ParameterGroupin In Application_Parameters
            Application.DoEvents()
            If GrouplistPrm Is Nothing Then
                ReDim GrouplistPrm(0)
                GrouplistPrm(0) = ParameterGroupin.Group    'Memorizzo il prinmo gruppo di nome
            Else
                If Not GrouplistPrm.Contains(ParameterGroupin.Group) Then
                    ReDim Preserve GrouplistPrm(GrouplistPrm.Count)
                    GrouplistPrm(GrouplistPrm.Count - 1) = ParameterGroupin.Group       'Memorizzo il gruppo di nome
                End If
            End If
        Next

        'Adesso: creo l'array di puntamento ed indicizzazione dei gruppi dei parametri
        ReDim HW_Parameters_Group(GrouplistPrm.Count - 1)

        For indx As Integer = 0 To GrouplistPrm.Count - 1

            Application.DoEvents()

            HW_Parameters_Group(indx).GroupName = GrouplistPrm(indx)           'Imposto il nome del gruppo

            'Cerco ora tutti i parametri con questo nome e la loro posizione
            Dim Prm_index_find() As UInteger = Nothing
            For indy As Integer = 0 To Application_Parameters.Count - 1
                Application.DoEvents()
                Dim Group_in_check As String = Application_Parameters(indy).Group
                If Group_in_check = GrouplistPrm(indx) Then  'E' il gruppo da indicizzare

                    ' A parameter whose key contains "CKSM" (case-sensitive) is the group's
                    ' checksum, so it is kept out of Index and stored in ChksmIndex. With several,
                    ' the last one wins, and with none ChksmIndex stays 0. A group holding only a
                    ' checksum parameter gets Index Nothing.
                    If Not (Application_Parameters(indy).Key.Contains("CKSM")) Then
                        If Prm_index_find Is Nothing Then
                            ReDim Prm_index_find(0)
                            Prm_index_find(0) = indy
                        Else
                            ReDim Preserve Prm_index_find(Prm_index_find.Count)
                            Prm_index_find(Prm_index_find.Count - 1) = indy
                        End If
                    Else
                        HW_Parameters_Group(indx).ChksmIndex = indy
                    End If
                End If
            Next

            HW_Parameters_Group(indx).Index = Prm_index_find

        Next

        ' This is the success path. Errore_Mappa is reached only by GoTo and returns the default
        ' False.
        Mappa_Risorse = True
        Exit Function

Errore_Mappa:
        MsgBox(Msg_Errore, MsgBoxStyle.Critical)

    End Function

    ''' <summary>
    ''' Reads the byte range of a resource and returns it as text, one character per byte.
    ''' </summary>
    Function Testo_Da_RisorsaDevice(ByVal Risorsa As Resource) As String
        Dim EndAddress As UInteger
        Dim StartAddress As UInteger
        Dim Area As String
        Dim Testo As String = ""

        'Leggo l'indirizzo iniziale e finale per capire quale Risorsa sto leggendo e dove si trova.
        Area = Risorsa.ResArea
        StartAddress = CUInt(Risorsa.ResStartAddress)
        EndAddress = CUInt(Risorsa.ResEndAddress)

        'Leggo le risorse
        If Mode = "edit" Then
            Dim risorsa_in As Array = ReadRangeFileMem(StartAddress, EndAddress, Area)
            Dim string_ris_out As StringBuilder6 = CType("", StringBuilder6)

            'Valuto la risposta e la ripeto per tutti i codici ricevuti
            For i As Integer = 0 To risorsa_in.Length - 1
                ' Chr maps codes above 127 through the ANSI code page of the current culture,
                ' which Main sets from the language.
                string_ris_out &= Chr(risorsa_in(i))        'Elenco la lista ascii della risposta
            Next

            Testo = CStr(string_ris_out)
        ElseIf Mode = "config" Then
            Dim risposta As StringBuilder6

            'Leggo la risorsa
            Dialog_Clessidra.Show()

            risposta = CType(ReadRangeDevMem(Dec2Hex(CDbl(StartAddress), 6), Dec2Hex(CDbl(EndAddress), 6), Area, False, ""), StringBuilder6)      'Legge dalla memoria del Device

            Dialog_Clessidra.Close()

            'Riduco il pacchetto alla sola sequenza dei caratteri
            risposta = CType(RelativeMem(CStr(risposta), True), StringBuilder6)

            'Ricavo la lista delle stringhe
            Dim lista As String() = Split(CStr(risposta), ControlChars.Lf)

            'Compongo la stringa di risorsa come singola stringa
            risposta = CType("", StringBuilder6)
            For indx As Integer = 0 To lista.Count - 1
                ' Lines of zero or one character are dropped, and the rest are joined with single
                ' spaces into one list of hex tokens.
                If Len(lista(indx)) > 1 Then
                    risposta &= lista(indx)

                    If indx <> lista.Count - 1 Then
                        risposta &= " "
                    End If
                End If
            Next

            'Trasformo la lista in stringa
            lista = Split(CStr(risposta), " ")
            risposta = CType("", StringBuilder6)
            For indy As Integer = 0 To lista.Count - 1
                ' Each token is one byte in hex, e.g. "41" gives Chr(65) = "A".
                If Len(lista(indy)) > 0 Then risposta &= Chr(CInt("&H" & lista(indy)))
            Next

            Testo = CStr(risposta)

        End If

        Testo_Da_RisorsaDevice = Testo
    End Function

    'Ricava un parametro completo dal device. Funziona solo nei modi di funzionamento in cui il device è connesso.
    Function ReadParam(ByVal Parametro As Parameter) As Parameter

        ' Parametro is a ByVal copy of the structure, so the caller sees the value read only by
        ' storing the returned Parameter.
        Dim TempPrm As Parameter = Parametro

        'Estrai il parametro dalla risorsa
        Dim risposta_in As Byte() = CType(ReadValParam(Parametro), Byte())

        ' No reply leaves CurVal untouched; callers detect a failed read by presetting CurVal, as
        ' WriteNewValParam does with "?".
        If risposta_in Is Nothing Then                                                  'Se la risposta non è prevista esco
        Else

            'Calcola il valore effettivamente letto
            Dim code As Double = 0
            For i = risposta_in.Count - 1 To 0 Step -1                  'pondero il codice letto
                ' The bytes are big-endian, with the first byte most significant. Example: bytes
                ' 01 2C give 1*256 + 44 = 300.
                code += risposta_in(i) * (256 ^ ((risposta_in.Count - 1) - i))
            Next

            'Posso avere un numero negativo ?

            If Parametro.Signed Then
                ' This is two's complement for a signed value. For 2 bytes resp_max is 32767, so a
                ' raw 65535 becomes 65535 - 65536 = -1. After mapping, Signed holds "0" or "1",
                ' which converts to Boolean here.
                Dim resp_max As Double = Int((256 ^ (risposta_in.Count)) / 2) - 1
                If code > resp_max Then
                    code -= (256 ^ (risposta_in.Count))
                End If
            End If

            ' CLng holds the full range of a 4-byte value, signed or unsigned.
            Parametro.CurVal = CStr(CLng(code)).Trim()                                 'Memorizzo il valore del Parametro

            TempPrm = Parametro

        End If

        Return TempPrm

    End Function

    'Ricava un valore Parametro dal device. Funziona solo nei modi di funzionamento in cui il device è connesso.
    Function ReadValParam(ByVal Parametro As Parameter) As Array

        ' Returns the raw bytes of a parameter, first byte first, or Nothing when the device reply
        ' is empty.
        Dim risposta As Array = Nothing

        Dim len_div_option As String = Parametro.Len
        Dim area_option As String = Parametro.Area
        Dim startadd_option As UInteger = CUInt(Parametro.StartAddress)
        ' The end address is inclusive: start 100 with Len 2 reads 100 and 101. Len must already
        ' be decimal text, as Mappa_Risorse stores it.
        Dim endadd_option As UInteger = CUInt(startadd_option + CDbl(len_div_option) - 1)

        'Leggo i parametri
        If Mode = "edit" Then
            Dim Ris_out As Array = ReadRangeFileMem(startadd_option, endadd_option, area_option)
            risposta = Ris_out
        ElseIf Mode = "config" Then

            Dim risposta_in As String = ReadRangeDevMem(Dec2Hex(CDbl(startadd_option), 6), Dec2Hex(CDbl(endadd_option), 6), area_option, False, "")          'Legge dalla memoria del Device
            ' Exit Function returns Nothing here, which callers test for.
            If String.IsNullOrEmpty(risposta_in) Then Exit Function

            'Impacchetto il codice
            Dim risposta_ascii As String = risposta_in

            'Riduco il pacchetto alla sola sequenza dei caratteri
            risposta_in = RelativeMem(risposta_in, True)

            'Metto la sequenza in ingresso
            Dim codici() As String = Split(risposta_in, " ")

            'Ottengo i codici
            Dim prm_resp(codici.Count - 1) As Byte
            For i As Integer = 0 To prm_resp.Count - 1
                ' Each space-separated token is read as one hex byte; a token that is not hex or
                ' is above FF raises an exception.
                prm_resp(i) = CByte("&H" & codici(i))
            Next

            risposta = prm_resp

        End If

        Return risposta

    End Function

    'Scrive il NUOVO VALORE del parametro numerico e lo ricopia nel valore attuale se avvenuto con esito positivo.
    Function WriteNewValParam(ByRef Parametro As Parameter, ByVal withchksm As Boolean) As String
        'restituisce "" se non avvenuta, "OK" se avvenuta, e la risposta del Device se avvenuta ma senza
        'riscontro positivo.
        'Se il Parametri è dello stesso tipo, cioè se WithChksm è TRUE, aggiorna il valore del checksum del Gruppo.

        Dim Tempres As String = ""                            'Risposta temporanea
        ' Returns "" when NewVal is not numeric, the current value cannot be read, the file write
        ' fails or the group checksum update fails. Returns "OK" when the value already matches or
        ' was written, and otherwise in config mode the device reply. Parametro is ByRef: its
        ' CurVal is refreshed from the file or device even when no write follows.
        Dim TempPrmCpy As Parameter = Parametro

        Dim newval_str As Object = Parametro.NewVal                                                 'Salvo il nuovo valore da impostare

        'Scrivo il nuovo valore del Parametro qualora necessario
        If Not IsNumeric(newval_str) Then Return Tempres        'Valore NON numerico

        Dim data_out_str As String = ""

        ' ReadParam returns its input unchanged when nothing is read, so a "?" still in CurVal
        ' marks a failed read below.
        TempPrmCpy.CurVal = "?"                               'Imposto per forza il valore diverso allo scopo di leggere subito il valore senza deviazioni.

        'Leggo il valore attuale del Parametro
        TempPrmCpy = ReadParam(TempPrmCpy)
        If TempPrmCpy.CurVal = "?" Then Return Tempres          'Non sono riuscito a leggete il valore attuale


        Dim data_in_str As Object = CType(TempPrmCpy.CurVal, String)      'Salvo il valore attuale del Parametro

        'Verifico che effettivamente il valore che vorrei inserire sia diverso dal valore attuale
        Parametro.CurVal = TempPrmCpy.CurVal                                        'Salvo il valore attualedel parametro
        ' Both sides are Object holding strings, so the compare is textual: "05" and "5" differ
        ' and lead to a write. An equal value returns "OK" without writing and without touching
        ' the checksum.
        If newval_str = data_in_str Then Return "OK"                                                 'Il valore è lo stesso. Usicita immediata

        'Cambio il valore del Parametro

        'Stabilisco lo stesso intervallo usato in lettura
        Dim len_div_option As String = Parametro.Len
        Dim area_option As String = Parametro.Area
        Dim startadd_option As UInteger = CUInt(Parametro.StartAddress)
        ' This is the same inclusive range as ReadValParam: start to start + Len - 1.
        Dim endadd_option As UInteger = CUInt(startadd_option + CDbl(len_div_option) - 1)

        Dim strUTF8 As StringBuilder6 = CType("", StringBuilder6)

        'Scrivo il parametro
        If Mode = "edit" Then
            Dim buffer_out As Byte() = CType(StrDecToBytesML(Parametro.NewVal, Parametro.Len), Byte())
            Dim set_val As Boolean = WriteRangeFileMem(startadd_option, Parametro.Area, buffer_out)
            If set_val Then
                Parametro.CurVal = Parametro.NewVal                                         'Imposto il nuovo valore attuale
                data_out_str = "OK"

                'Se il gruppo corrispondente al parametro possiede il checksum lo ricalcolo
                If withchksm Then
                    ' The checksum is recomputed only after the data write has succeeded. If it
                    ' then fails the result is "", although the value was written and CurVal
                    ' already updated.
                    Dim cksm_res As Boolean = MemoryChecksum16(Parametro.Group, False)                        'Aggiorna il checksum del Gruppo
                    If cksm_res = False Then
                        data_out_str = ""
                    End If
                End If

            End If
        ElseIf Mode = "config" Then

            Dialog_Clessidra.Show()
            ' Two hex digits are requested per byte of Len. The loop takes them two characters at
            ' a time with a space between pairs, so "012C" is sent as "01 2C".
            Dim set_val As String = Dec2Hex(CDbl(Parametro.NewVal), CDbl(Parametro.Len) * 2)

            'Ricostruisco l'indirizzo
            'Splitto il messaggio di risposta in codici
            For i As Integer = 1 To set_val.Length - 1 Step 2
                strUTF8 &= Mid(set_val, i, 2)
                ' No space is added after the last pair.
                If i < (set_val.Length - 1) Then
                    strUTF8 &= " "
                End If
            Next

            Tempres = WriteRangeDevMem(Dec2Hex(CDbl(startadd_option), 6), Dec2Hex(CDbl(endadd_option), 6), Parametro.Area, CStr(strUTF8), False, False, False)
            data_out_str = Tempres

            ' Only the exact reply "OK" counts as success. Any other reply is returned as it is,
            ' and CurVal keeps the value read before.
            If Tempres = "OK" Then
                Parametro.CurVal = Parametro.NewVal                                         'Imposto il nuovo valore attuale

                'Se il gruppo corrispondente al parametro possiede il checksum lo ricalcolo
                If withchksm Then
                    Dim cksm_res As Boolean = MemoryChecksum16(Parametro.Group, False)                        'Aggiorna il checksum del Gruppo
                    If cksm_res = False Then
                        data_out_str = ""
                    End If
                End If
            Else
                'Gestione delle risposte di errore
                'non previste
            End If

            Dialog_Clessidra.Close()

        End If


        Return data_out_str

    End Function

    ''' <summary>
    ''' Recomputes the checksum of a parameter group from the bytes of its data parameters. With
    ''' readmode True it compares the result with the stored checksum parameter, and with False it
    ''' writes the result there. Returns False when the group name is not found, a parameter cannot
    ''' be read, or the compare or write fails. It also refreshes CurVal of every data parameter in
    ''' the group.
    ''' </summary>
    Private Function MemoryChecksum16(ByVal GroupName As String, ByVal readmode As Boolean) As Boolean
        'Valuta un checksum legge, scrive o valuta un Checksum dei parametri corrispondenti ad un determinato gruppo.
        'Se viene scritto viene anche verificata l'esatta corrispondenza del valori impostati.
        'inserendo un false nell'ultimo parametro

        MemoryChecksum16 = False                                              'Default: non completata l'operazione

        ' The byte sum of the whole group is kept as Long, then cut to its low 16 bits and ones'
        ' complemented: (sum And &HFFFF) Xor &HFFFF. Example: a byte sum of 4660 (1234 hex) gives
        ' 60875 (EDCB hex).
        Dim cksm_check As Long = 0
        Dim cksm_value As Long = 0
        Dim list_group() As Byte = Nothing
        For indxg As Integer = 0 To HW_Parameters_Group.Count - 1
            If HW_Parameters_Group(indxg).GroupName = GroupName Then
                ' Index lists only data parameters, because Mappa_Risorse keeps the CKSM parameter
                ' out of it, so the checksum never adds to its own sum.
                For Index As Integer = 0 To HW_Parameters_Group(indxg).Index.Count - 1
                    Dim Parameter_Idx As UInteger = HW_Parameters_Group(indxg).Index(Index)  'Indice del parametro del gruppo
                    Dim ValParam As Byte() = CType(ReadValParam(Application_Parameters(Parameter_Idx)), Byte())   'Legge il valore del parametro

                    ' Any unreadable parameter ends the function with False before the checksum is
                    ' read or written.
                    If ValParam Is Nothing Then Exit Function

                    Dim cksmCode As Double = 0

                    For i = ValParam.Count - 1 To 0 Step -1
                        cksm_value += ValParam(i)                           'Incrementa il valore di quanto letto
                        ' cksmCode rebuilds the value big-endian, as ReadParam does, only to
                        ' refresh CurVal.
                        cksmCode += ValParam(i) * (256 ^ ((ValParam.Count - 1) - i))
                    Next

                    'Ricostruisco l'originale
                    If Application_Parameters(Parameter_Idx).Signed Then          'Numero SIGNED

                        Dim resp_max As Double = Int((256 ^ (ValParam.Count)) / 2) - 1

                        If cksmCode > resp_max Then
                            cksmCode -= (256 ^ (ValParam.Count))
                        End If
                    End If

                    'Memorizzo il codice decimale relativo.
                    Application_Parameters(Parameter_Idx).CurVal = CStr(CLng(cksmCode)).Trim()        'Memorizzo il valore decimale

                Next

                'Ultimata la somma calcolo il complemento a uno della stessa
                cksm_value = CLng(CUInt(cksm_value)) And (&HFFFF&) Xor &HFFFF
                Dim check_Par As UInteger = HW_Parameters_Group(indxg).ChksmIndex        'Leggo l'indice del parametro di checksum

                If readmode Then
                    Dim ValParam As Byte() = CType(ReadValParam(Application_Parameters(check_Par)), Byte())   'Legge il valore del parametro
                    ' The checksum parameter must be exactly two bytes; any other length returns
                    ' False.
                    If ValParam Is Nothing OrElse ValParam.Length <> 2 Then Exit Function

                    ' The stored checksum is big-endian: the first byte is high and the second is
                    ' low.
                    cksm_check = (ValParam(0) * 256)                                        'Memorizzo il codice decimale relativo.
                    cksm_check += ValParam(1)

                    ' This refreshes the checksum parameter's CurVal for display; the compare uses
                    ' the unsigned cksm_check, not CurVal.
                    Application_Parameters(check_Par) = ReadParam(Application_Parameters(check_Par))
                    If cksm_check = cksm_value Then
                        MemoryChecksum16 = True
                    End If
                    Exit Function
                Else
                    ' CStr gives decimal text, which WriteNewValParam needs in order to pass
                    ' IsNumeric.
                    Application_Parameters(check_Par).NewVal = CStr(cksm_value)
                    ' withchksm is False so that writing the checksum does not start another
                    ' checksum update of the same group.
                    If WriteNewValParam(Application_Parameters(check_Par), False) = "OK" Then
                        MemoryChecksum16 = True
                    End If
                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Splits a name of the form AREA_x_KEY_TITLE_START_END_REV.ext into a MemorySegment. Example:
    ''' "EE_01_K1_MY_TITLE_0100_01FF_003.bin" gives Area "EE", Key "K1", Title "MY_TITLE",
    ''' StartAddress "0100", EndAddress "01FF" and Revisione "003". Returns Nothing for an empty
    ''' name, or on any error, which is shown in a message box.
    ''' </summary>
    Function SplitFileElements(ByVal Filename As String) As MemorySegment
        SplitFileElements = Nothing

        'Effettua lo split dei parametri contenuti nel FileName che descrive la risorsa.
        'Se è in effetti una risorsa conforme allora restituisce una struttura di tipo Risorsa, altrimenti Niente

        If String.IsNullOrEmpty(Filename) Then Exit Function

        Try

            ' A name without a "." or with too few "_" makes Mid get length -1, and the exception
            ' is caught below.
            Dim Dummy As String
            Dim ris_segment As New MemorySegment

            'Elimina per prima cosa la parte di PATH
            Dummy = Mid(Filename, InStrRev(Filename, "\") + 1)

            'In secondo luogo elimina la parte di estensione
            Dummy = Mid(Dummy, 1, InStrRev(Dummy, ".") - 1)

            'Esegue progressivamente lo split dell'informazione procendo per step
            'PARTE1: AREA (fino al primo _ )
            ris_segment.Area = Mid(Dummy, 1, InStr(Dummy, "_") - 1)
            ' The first three fields are cut from the left and the last three from the right, so
            ' the title may itself contain underscores.
            Dummy = Dummy.Substring(Len(ris_segment.Area) + 1)      'Rimuove il primo pezzo

            'PARTE2: KEY (dal _ prima al _ successivo)
            Dim key As String = Mid(Dummy, 1, InStr(Dummy, "_") - 1)
            Dummy = Dummy.Substring(Len(key) + 1)                        'Rimuove il secondo pezzo

            'PARTE3: TITLE (rimanente fino al _ precedente il numero di revisione di 3 cifre hex)
            ris_segment.Key = Mid(Dummy, 1, InStr(Dummy, "_") - 1)
            Dummy = Dummy.Substring(Len(ris_segment.Key) + 1)        'Rimuove il secondo pezzo

            'PARTE3/4: spingo temporaneamente direttamente la numerazione della revisione
            ris_segment.Revisione = Mid(Dummy, InStrRev(Dummy, "_") + 1)
            Dummy = Dummy.Substring(0, Len(Dummy) - (Len(ris_segment.Revisione) + 1))

            'PARTE4:ENDADDRESS
            ris_segment.EndAddress = Mid(Dummy, InStrRev(Dummy, "_") + 1)
            Dummy = Dummy.Substring(0, Len(Dummy) - (Len(ris_segment.EndAddress) + 1))

            'Parte5: STARTADDRESS
            ris_segment.StartAddress = Mid(Dummy, InStrRev(Dummy, "_") + 1)
            Dummy = Dummy.Substring(0, Len(Dummy) - (Len(ris_segment.StartAddress) + 1))

            'Parte6: TITLE
            ris_segment.Title = Dummy

            'Memorizzo il nome del file originale
            ris_segment.FileNameFound = Filename

            SplitFileElements = ris_segment

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try

    End Function

#End Region

End Module
