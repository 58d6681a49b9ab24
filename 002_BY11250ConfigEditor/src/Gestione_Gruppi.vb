''' <summary>
''' What the edit-mode and the config-mode forms share: one button a group in ButtonsPanel, the
''' dialog each group opens, the writing back of what the dialog returns, and the grids of the
''' values. ReadParam, WriteNewValParam and Testo_Da_RisorsaDevice reach the image or the device
''' according to Mode.
''' </summary>
Module Gestione_Gruppi

    ''' <summary>
    ''' These strings are compared with ParameterGroup.GroupName, Parameter.Group and
    ''' Resource.ResGroup, and they also form the first part of each button's Tag.
    ''' </summary>
    Public Const Gruppo_Ingressi As String = "INGRESSI"
    Public Const Gruppo_Uscite As String = "USCITE"
    Public Const Gruppo_Soglie As String = "SOGLIE"
    Public Const Gruppo_SMS As String = "SMS"
    Public Const Chiave_POD As String = "POD"

    'Crea in ButtonsPanel un pulsante per ogni ingresso digitale, per le uscite, per le soglie e per ogni messaggio SMS
    Public Sub Prepara_Pulsanti()
        ' Clearing first means a repeated call rebuilds the buttons instead of adding duplicates.
        ButtonsPanel.Controls.Clear()
        If Application_DigitalInputFunctions IsNot Nothing Then
            For i As Integer = 0 To Application_DigitalInputFunctions.Count - 1
                ' Input buttons are numbered from 1, so the Tag of the first is "INGRESSI#1".
                Aggiungi_Pulsante(Application_DigitalInputFunctions(i).Des, Gruppo_Ingressi & "#" & (i + 1))
            Next
        End If
        For Each Gruppo As ParameterGroup In HW_Parameters_Group
            ' Outputs and thresholds get one button each, and only if their group is in
            ' HW_Parameters_Group.
            If Gruppo.GroupName = Gruppo_Uscite Or Gruppo.GroupName = Gruppo_Soglie Then Aggiungi_Pulsante(Gruppo.GroupName, Gruppo.GroupName)
        Next
        For Each Risorsa As Resource In Application_Resources
            ' SMS buttons carry the resource's tag after the #, which Apri_Gruppo later uses as an
            ' index into Application_Resources.
            If Risorsa.ResGroup = Gruppo_SMS Then Aggiungi_Pulsante(Risorsa.ResTitle, Gruppo_SMS & "#" & Risorsa.tag)
        Next
    End Sub

    Private Sub Aggiungi_Pulsante(ByVal Testo As String, ByVal Comando As String)
        AppButton = New Button
        ' The # becomes _, so "SMS#3" gives the name "AppButton_SMS_3".
        AppButton.Name = "AppButton_" & Comando.Replace("#", "_")
        AppButton.Text = Testo
        AppButton.Tag = Comando
        AppButton.Dock = DockStyle.Top
        AppButton.Height = 32
        AddHandler AppButton.Click, AddressOf Apri_Gruppo
        ButtonsPanel.Controls.Add(AppButton)
        ' Bringing each Dock Top button to the front keeps the buttons in the order they were
        ' added, with the first at the top.
        AppButton.BringToFront()
    End Sub

    'Apre il dialogo del gruppo e scrive i valori confermati; i pulsanti restano spenti finché non ha finito
    Public Sub Apri_Gruppo(ByVal sender As Object, ByVal e As EventArgs)
        ' "INGRESSI#2" splits into "INGRESSI" and "2", while the outputs and thresholds Tags have
        ' no # and give a single element.
        Dim Comando() As String = Split(CStr(sender.Tag), "#")
        ' Disabling the panel stops a second group from opening meanwhile, and the parameters are
        ' reread so they hold current values before the dialog opens.
        ButtonsPanel.Enabled = False
        Leggi_Parametri()
        Select Case Comando(0)
            Case Gruppo_Ingressi
                Dim Dialogo As New Dialog_SetInput
                Dialogo.NumDigitalInput = CInt(Comando(1))
                Dialogo.GruppoFunzioni = Gruppo_Ingressi
                If Dialogo.ShowDialog() = DialogResult.OK Then
                    Dim Config As Integer = 0
                    ' Each checked box adds the bit its Tag names, so boxes with Tags 0 and 3 give
                    ' 1 + 8 = 9; only check boxes directly inside Panel1 count.
                    For Each Casella As CheckBox In Dialogo.Panel1.Controls.OfType(Of CheckBox)()
                        If Casella.Checked Then Config += CInt(2 ^ CInt(Casella.Tag))
                    Next
                    ' Each value is checked on its own, so a rejected delay does not stop the
                    ' others from being written.
                    Scrivi_Parametro(Dialogo.IndexParDelayON, Dialogo.TB_DelayOn_Input.Text)
                    Scrivi_Parametro(Dialogo.IndexParDelayOff, Dialogo.TB_DelayOff_Input.Text)
                    Scrivi_Parametro(Dialogo.IndexParConfig, CStr(Config))
                End If
            Case Gruppo_Uscite
                Dim Dialogo As New Dialog_SetOutput
                Dialogo.GruppoFunzioni = Gruppo_Uscite
                If Dialogo.ShowDialog() = DialogResult.OK Then
                    ' The keys are "SelModeRel1" to "SelModeRel3", and a key that is missing gives
                    ' -1, which Scrivi_Parametro skips.
                    For Rele As Integer = 1 To 3
                        Scrivi_Parametro(Indice_Parametro(Gruppo_Uscite, "SelModeRel" & Rele), CStr(Dialogo.Valore_Fun_Rele(Rele)))
                    Next
                End If
            Case Gruppo_Soglie
                Dim Dialogo As New Dialog_SetSoglie
                Dialogo.GruppoFunzioni = Gruppo_Soglie
                If Dialogo.ShowDialog() = DialogResult.OK Then
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "SogliaAltaW_ON"), CStr(Dialogo.P_SogliaAltaW_ON))
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "SogliaAltaW_OFF"), CStr(Dialogo.P_SogliaAltaW_OFF))
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "SogliaBassaW_ON"), CStr(Dialogo.P_SogliaBassaW_ON))
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "SogliaBassaW_OFF"), CStr(Dialogo.P_SogliaBassaW_OFF))
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "DelaySogliaW"), CStr(Dialogo.P_DelaySogliaW))
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "SogliaAltaQ_ON"), CStr(Dialogo.P_SogliaAltaQ_ON))
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "SogliaAltaQ_OFF"), CStr(Dialogo.P_SogliaAltaQ_OFF))
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "DelaySogliaQ"), CStr(Dialogo.P_DelaySogliaQ))
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "SogliaLowPF_ON"), CStr(Dialogo.P_SogliaLowPF_ON))
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "SogliaLowPF_OFF"), CStr(Dialogo.P_SogliaLowPF_OFF))
                    Scrivi_Parametro(Indice_Parametro(Gruppo_Soglie, "DelaySogliaPF"), CStr(Dialogo.P_DelaySogliaPF))
                End If
            Case Gruppo_SMS
                Dim Dialogo As New Dialog_SetSMS
                For Each Risorsa As Resource In Application_Resources
                    ' If several resources have the POD key, the last one wins.
                    If Risorsa.ResKey = Chiave_POD Then POD = Testo_Da_RisorsaDevice(Risorsa).TrimEnd
                Next
                Dialogo.Risorsa = Comando(1)
                ' The dialog's result is not checked here, and nothing is written back by this
                ' module for SMS.
                Dialogo.Messaggio = Testo_Da_RisorsaDevice(Application_Resources(CInt(Comando(1))))
                Dialogo.ShowDialog()
        End Select
        ' The grids are refreshed and the buttons enabled again whether the dialog was confirmed
        ' or cancelled.
        Aggiorna_Griglie()
        ButtonsPanel.Enabled = True
    End Sub

    Private Function Indice_Parametro(ByVal Gruppo As String, ByVal Chiave As String) As Integer
        For Each Parametro As Parameter In Application_Parameters
            ' This returns the tag of the first parameter whose group and key both match.
            If Parametro.Group = Gruppo And Parametro.Key = Chiave Then Return Parametro.tag
        Next
        Return -1
    End Function

    'Scrive il nuovo valore di un parametro entro i suoi limiti; il checksum del gruppo si aggiorna se il gruppo lo prevede
    Private Sub Scrivi_Parametro(ByVal Indice As Integer, ByVal Valore As String)
        ' A missing parameter is skipped without a message.
        If Indice < 0 Then Exit Sub
        ' OrElse stops at the first failing test, so CDbl is never applied to text that is not
        ' numeric; with Min 0 and Max 100, "150" is rejected and nothing is written.
        If Not IsNumeric(Valore) OrElse CDbl(Valore) < CDbl(Application_Parameters(Indice).Min) OrElse CDbl(Valore) > CDbl(Application_Parameters(Indice).Max) Then
            MsgBox(Application_Parameters(Indice).Des & ": " & Valore & " (min=" & Application_Parameters(Indice).Min & ", max=" & Application_Parameters(Indice).Max & ")", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim Gruppo As String = Application_Parameters(Indice).Group
        Application_Parameters(Indice).NewVal = Valore
        ' The flag is True when any parameter of the same group has "CKSM" in its key.
        WriteNewValParam(Application_Parameters(Indice), Application_Parameters.Any(Function(p) p.Group = Gruppo And p.Key.Contains("CKSM")))
    End Sub

    'Rilegge il valore attuale di tutti i parametri
    Public Sub Leggi_Parametri()
        If Application_Parameters Is Nothing Then Exit Sub
        For i As Integer = 0 To Application_Parameters.Count - 1
            ' The value ReadParam returns is stored back into the list, replacing the old entry.
            Application_Parameters(i) = ReadParam(Application_Parameters(i))
        Next
    End Sub

    Public Griglia_Parametri As DataGridView
    Public Griglia_Risorse As DataGridView

    'Mostra i parametri e le risorse con i valori attuali
    Public Sub Aggiorna_Griglie()
        ' When the grids or the parameters do not exist yet, nothing is shown.
        If Application_Parameters Is Nothing Or Griglia_Parametri Is Nothing Then Exit Sub
        Griglia_Parametri.Rows.Clear()
        For Each Parametro As Parameter In Application_Parameters
            ' The cells follow the column order given to Nuova_Griglia in Prepara_Griglie.
            Griglia_Parametri.Rows.Add(Parametro.Group, Parametro.Key, Parametro.Des, Parametro.CurVal, Parametro.Min, Parametro.Max)
        Next
        Griglia_Risorse.Rows.Clear()
        For Each Risorsa As Resource In Application_Resources
            Griglia_Risorse.Rows.Add(Risorsa.ResGroup, Risorsa.ResKey, Risorsa.ResTitle, Testo_Da_RisorsaDevice(Risorsa).TrimEnd)
        Next
    End Sub

    'Crea le due griglie in una TabControlDnD
    Public Function Prepara_Griglie() As TabControlDnD
        ' Both main forms look this control up by the name "TabControl_Valori" to bring it to the
        ' front.
        Dim Schede As New TabControlDnD With {.Name = "TabControl_Valori", .Dock = DockStyle.Fill}
        Griglia_Parametri = Nuova_Griglia("DGV_Parametri", {"Gruppo", "Chiave", "Descrizione", "Valore", "Min", "Max"})
        Griglia_Risorse = Nuova_Griglia("DGV_Risorse", {"Gruppo", "Chiave", "Titolo", "Testo"})
        For Each Griglia As DataGridView In {Griglia_Parametri, Griglia_Risorse}
            ' Dropping the first four characters turns "DGV_Parametri" into the tab title
            ' "Parametri".
            Dim Scheda As New TabPage(Griglia.Name.Substring(4))
            Scheda.Controls.Add(Griglia)
            Schede.TabPages.Add(Scheda)
        Next
        Return Schede
    End Function

    Private Function Nuova_Griglia(ByVal Nome As String, ByVal Colonne() As String) As DataGridView
        ' The grids only display values, so editing, the new-row line and row headers are all off.
        Dim Griglia As New MyDGV With {.Name = Nome, .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False}
        For Each Colonna As String In Colonne
            Griglia.Columns.Add(Colonna, Colonna)
        Next
        Griglia.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Return Griglia
    End Function

End Module
