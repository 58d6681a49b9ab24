' Decodes one polling cycle of Modbus replies from the BY11250 instrument and redraws the form's
' energy, power, power factor, relay, input, GSM and instrument-information panels. Update_Display
' first merges the register lists of every reply into one array, then decodes each register by
' address into form-level fields, and only then paints the controls from those fields.
' Initialize_Display returns the form to the blank, greyed view. That reset runs at load, and
' Update_Display runs it again through the shared F_ErrCom flag on the first good reply after a
' failed one. The integer result tells the caller whether the data was shown, refused, or missing.
Imports System.IO.Ports

Imports Skinner

Partial Public Class Form_BY11250
    Inherits Form


    ''' <summary>
    ''' Returns 1 when the display was refreshed. Returns 2 when the decoded product code is not
    ''' 11250; in that case the fields are still decoded but no control is touched. Returns 0 when
    ''' any reply failed, or when no reply carried registers. The parameter has no declared type, so
    ''' the caller may pass anything that converts to an array of BufferMDB_Rx.
    ''' </summary>
    Public Function Update_Display(ByVal Registri_Modbus) As Integer
        Dim I, N As Integer
        Dim C1 As String
        Dim C2 As String
        Dim C3 As String
        Dim C4 As String
        Dim Valore As Double
        Dim M As String
        ' The untyped argument is converted here by late binding. An argument of another type
        ' raises an invalid-cast error at this line, before any control is changed.
        Dim BufferMDBRX() As BufferMDB_Rx = Registri_Modbus
        Dim IndexRequest As Integer
        Dim Registri() As Registro_Valore = Nothing
        Dim IndexRegistri As Integer
        Dim Risultato As Integer = 0


        IndexRegistri = 0
        ' Merging always starts at the first reply, so every query of the cycle contributes, in
        ' the order the replies are stored.
        IndexRequest = 0
        '-------------------------------	----------------------------------------------------------
        '	Unisco in un unico array di registri le risposte di tutte le Query effettuate
        '-------------------------------	----------------------------------------------------------
        For K = IndexRequest To BufferMDBRX.Count - 1
            ' Pumps the message loop between replies so the form keeps repainting and responding
            ' while a long batch is merged.
            My.Application.DoEvents()
            ' A single failed reply aborts the whole update. Registers already merged from earlier
            ' replies are discarded, and the panels are greyed out so that stale values do not
            ' look live.
            If BufferMDBRX(K).F_RispOK = False Then
                Pannello_Energie.Enabled = False
                Pannello_Pot_e_PF.Enabled = False
                Pannello_3_Rele.Enabled = False
                Pannello_GSM.Enabled = False
                ' Marks the error so the next cycle that does get data resets the display before
                ' drawing fresh values.
                F_ErrCom = True
                Risultato = 0
                Return Risultato
            End If
            ' A reply that succeeded but carries no register list adds nothing. It also does not
            ' clear F_ErrCom.
            If BufferMDBRX(K).BufferMDBRx IsNot Nothing Then
                For i = 0 To BufferMDBRX(K).BufferMDBRx.Count - 1
                    ' The array grows by one slot per register, so Registri ends up holding all
                    ' registers of all replies back to back in arrival order. Adjacent entries of
                    ' a two-word value therefore stay adjacent.
                    ReDim Preserve Registri(IndexRegistri)
                    Registri(IndexRegistri) = BufferMDBRX(K).BufferMDBRx(i)
                    IndexRegistri = IndexRegistri + 1
                Next i
                ' The reset happens inside the merge loop, before decoding, so the blank view from
                ' Initialize_Display is immediately overwritten by the values painted further
                ' down.
                If F_ErrCom Then
                    Initialize_Display()
                    F_ErrCom = False
                End If
            End If
        Next K

        '-------------------------------	----------------------------------------------------------
        '	Analizzo i dati ricevuti ed eventualmente aggiorno i campi di visualizzazione
        '-------------------------------	----------------------------------------------------------
        If Registri IsNot Nothing Then
            ' The decoded fields live outside this method. A register missing from this cycle
            ' leaves its field at the value from an earlier poll, or at its initial value.
            For I = 0 To Registri.Count - 1
                My.Application.DoEvents()
                Valore = 0.0R
                ' Dispatch is on the register address. An address that matches no case is skipped.
                ' The second word of a two-word value is normally skipped this way too, because it
                ' is read through I + 1.
                Select Case Registri(I).Registro
                    Case K_Addr_ProductCode : ProductCode = Registri(I).Valore
                    Case K_Addr_NumDecimaliEne : DecimaliEne = Registri(I).Valore
                    ' Two 16-bit registers form a 32-bit counter: high word times 65536 plus the
                    ' next entry as low word. For example, high 2 and low 100 give 131172.
                    Case K_Addr_EneAttiva
                        EneAttiva = Registri(I).Valore * 65536.0R
                        EneAttiva = EneAttiva + Registri(I + 1).Valore
                    Case K_Addr_EneReattiva
                        EneReattiva = Registri(I).Valore * 65536.0R
                        EneReattiva = EneReattiva + Registri(I + 1).Valore
                    Case K_Addr_FlagsAbilitazioni
                        ' Only bits 0x2, 0x4 and 0x8 are read; each one enables the watt, reactive
                        ' or power-factor section. For example, a value of &HA enables watts and
                        ' power factor but not reactive power.
                        If (Registri(I).Valore And &H2) <> 0 Then F_Abilita_W = True Else F_Abilita_W = False
                        If (Registri(I).Valore And &H4) <> 0 Then F_Abilita_Q = True Else F_Abilita_Q = False
                        If (Registri(I).Valore And &H8) <> 0 Then F_Abilita_PF = True Else F_Abilita_PF = False
                    Case K_Addr_PotAttiva
                        ' The high word is shifted into the sign bit, so a high word of 32768 or
                        ' more gives a negative (two's complement) power.
                        Pot_Attiva = Registri(I).Valore << 16
                        ' The next merged entry supplies the low word. For example, high 1 and low
                        ' 500 give 65536 + 500 = 66036.
                        Pot_Attiva = Pot_Attiva + Registri(I + 1).Valore
                    Case K_Addr_PotReattiva
                        Pot_Reattiva = Registri(I).Valore << 16
                        Pot_Reattiva = Pot_Reattiva + Registri(I + 1).Valore
                    Case K_Addr_PotApparente
                    Case K_Addr_PowerFactor
                        PowerFactor = Registri(I).Valore
                    Case K_Addr_Flags_Ingressi
                        ' Both flags are cleared first, so a bit that is zero in this reply turns
                        ' its input off instead of keeping the previous state.
                        F_Ingresso_Tensione = False : F_Ingresso_Corrente = False
                        If (Registri(I).Valore And &H4) <> 0 Then F_Ingresso_Tensione = True
                        If (Registri(I).Valore And &H8) <> 0 Then F_Ingresso_Corrente = True
                    ' Bits 0x1 to 0x80 map one to one onto three relays, the two SMS LEDs and the
                    ' red, yellow and green GSM LEDs. All eight flags are cleared before the bits
                    ' are tested.
                    Case K_Addr_FlagsHWOutputs
                        F_Out_Rele1 = False : F_Out_Rele2 = False : F_Out_Rele3 = False
                        F_Out_LedRxSMS = False : F_Out_LedTxSMS = False
                        F_Out_LedRossoGSM = False : F_Out_LedGialloGSM = False : F_Out_LedVerdeGSM = False
                        If (Registri(I).Valore And &H1) <> 0 Then F_Out_Rele1 = True
                        If (Registri(I).Valore And &H2) <> 0 Then F_Out_Rele2 = True
                        If (Registri(I).Valore And &H4) <> 0 Then F_Out_Rele3 = True
                        If (Registri(I).Valore And &H8) <> 0 Then F_Out_LedRxSMS = True
                        If (Registri(I).Valore And &H10) <> 0 Then F_Out_LedTxSMS = True
                        If (Registri(I).Valore And &H20) <> 0 Then F_Out_LedRossoGSM = True
                        If (Registri(I).Valore And &H40) <> 0 Then F_Out_LedGialloGSM = True
                        If (Registri(I).Valore And &H80) <> 0 Then F_Out_LedVerdeGSM = True
                    Case K_Addr_FlagsSoglie
                        ' Seven threshold-state bits, 0x1 to 0x40, are cleared and then set from
                        ' the register. Bit 0x80 is not read.
                        F_Alta_W_On = False : F_W_Normale = False : F_Bassa_W_On = False : F_Alta_Q_On = False
                        F_Q_Normale = False : F_Basso_PF_On = False : F_PF_Normale = False
                        If (Registri(I).Valore And &H1) <> 0 Then F_Alta_W_On = True
                        If (Registri(I).Valore And &H2) <> 0 Then F_W_Normale = True
                        If (Registri(I).Valore And &H4) <> 0 Then F_Bassa_W_On = True
                        If (Registri(I).Valore And &H8) <> 0 Then F_Alta_Q_On = True
                        If (Registri(I).Valore And &H10) <> 0 Then F_Q_Normale = True
                        If (Registri(I).Valore And &H20) <> 0 Then F_Basso_PF_On = True
                        If (Registri(I).Valore And &H40) <> 0 Then F_PF_Normale = True
                    Case K_Addr_FunzioneRele1
                        Funzione_Rele1 = Registri(I).Valore
                    Case K_Addr_FunzioneRele2
                        Funzione_Rele2 = Registri(I).Valore
                    Case K_Addr_FunzioneRele3
                        Funzione_Rele3 = Registri(I).Valore
                    ' Thresholds are stored raw. Power thresholds are compared directly with
                    ' Pot_Attiva and Pot_Reattiva. Power-factor thresholds are divided by 1000
                    ' only when they are displayed.
                    Case K_Addr_Soglia_AltaW_ON
                        Soglia_AltaW_ON = Registri(I).Valore
                    Case K_Addr_Soglia_AltaW_OFF
                        Soglia_AltaW_OFF = Registri(I).Valore
                    Case K_Addr_Soglia_BassaW_OFF
                        Soglia_BassaW_OFF = Registri(I).Valore
                    Case K_Addr_Soglia_BassaW_ON
                        Soglia_BassaW_ON = Registri(I).Valore
                    Case K_Addr_Soglia_AltaQ_ON
                        Soglia_AltaQ_ON = Registri(I).Valore
                    Case K_Addr_Soglia_AltaQ_OFF
                        Soglia_AltaQ_OFF = Registri(I).Valore
                    Case K_Addr_Soglia_BassoPF_OFF
                        Soglia_BassoPF_OFF = Registri(I).Valore
                    Case K_Addr_Soglia_BassoPF_ON
                        Soglia_BassoPF_ON = Registri(I).Valore
                    Case K_Addr_FlagsGSM
                        ' The four GSM flags are cleared and then set from bits 0x1 to 0x8. Their
                        ' order of precedence is decided later, when the GSM panel is painted.
                        F_GSM_Off = False : F_GSM_NetOK = False : F_GSM_SIM_Error = False : F_GSM_SIM_PIN_KO = False
                        If (Registri(I).Valore And &H1) <> 0 Then F_GSM_Off = True
                        If (Registri(I).Valore And &H2) <> 0 Then F_GSM_NetOK = True
                        If (Registri(I).Valore And &H4) <> 0 Then F_GSM_SIM_Error = True
                        If (Registri(I).Valore And &H8) <> 0 Then F_GSM_SIM_PIN_KO = True
                    Case K_Addr_LivelloSegnaleGSM
                        LivelloSegnale_GSM = Registri(I).Valore
                    Case K_Addr_QualitaSegnaleGSM
                        QualitaSegnale_GSM = Registri(I).Valore
                    Case K_Addr_GSM_Anno
                        ' The register holds a two-digit year. Format pads it to two digits and
                        ' "20" is put in front before converting back to an integer.
                        Anno_GSM = CInt("20" + Format(Registri(I).Valore, "00"))
                    Case K_Addr_GSM_Mese : Mese_GSM = Registri(I).Valore
                    Case K_Addr_GSM_Giorno : Giorno_GSM = Registri(I).Valore
                    Case K_Addr_GSM_Ore : Ore_GSM = Registri(I).Valore
                    Case K_Addr_GSM_Minuti : Minuti_GSM = Registri(I).Valore
                    Case K_Addr_GSM_Secondi : Secondi_GSM = Registri(I).Valore

                    Case K_Addr_SerialNumber
                        ' High word times 65536 plus the next entry's low word, the same way as
                        ' the energy counters.
                        SerialNumber = Registri(I).Valore * 65536.0R
                        SerialNumber = SerialNumber + Registri(I + 1).Valore
                    Case K_Addr_ModelloVersione
                        ' One register packs two bytes: integer division by 256 gives the high
                        ' byte and And &HFF gives the low byte. For example, 786 (&H0312) gives
                        ' Modello 3 and Versione 18.
                        Modello = Registri(I).Valore \ 256
                        Versione = (Registri(I).Valore) And &HFF
                    Case K_Addr_RevisioneGiorno
                        Revisione = CInt(Registri(I).Valore \ 256)
                        Giorno = (Registri(I).Valore) And &HFF
                    Case K_Addr_MeseAnno
                        Mese = CInt(Registri(I).Valore \ 256)
                        Anno = (Registri(I).Valore) And &HFF
                    Case K_Addr_Bootloader
                        BootMajor = CInt(Registri(I).Valore \ 256)
                        BootMinor = (Registri(I).Valore) And &HFF
                    Case K_Addr_T1_Attiva
                        T1_Attiva = Registri(I).Valore * 65536.0R
                        T1_Attiva = T1_Attiva + Registri(I + 1).Valore
                        ' The 32-bit count is divided by 4, and CInt rounds the quotient half to
                        ' even. For example, a raw count of 10 gives 2.5, which is stored as 2,
                        ' while 14 gives 3.5, which is stored as 4.
                        T1_Attiva = CInt(T1_Attiva / 4.0R)
                    Case K_Addr_T1_Reattiva
                        T1_Reattiva = Registri(I).Valore * 65536.0R
                        T1_Reattiva = T1_Reattiva + Registri(I + 1).Valore
                        T1_Reattiva = CInt(T1_Reattiva / 4.0R)

                End Select
            Next I

            ' Any code other than 11250, including the zero of a device that never sent one,
            ' leaves every control untouched and reports 2.
            If ProductCode = 0 Or ProductCode <> CInt("11250") Then
                Risultato = 2
            Else
                C1 = ""
                C2 = ""
                C3 = ""
                ' DecimaliEne picks both the divisor and the number of decimals. A value outside 1
                ' to 3 leaves both energy labels empty.
                If DecimaliEne = 1 Then
                    ' For example, EneAttiva 131172 with DecimaliEne 2 becomes 1311.72. Replace
                    ' turns a comma decimal separator from the current culture into a point.
                    C2 = Format(EneAttiva / 10.0R, "#######0.0").Replace(",", ".")
                    C3 = Format(EneReattiva / 10.0R, "#######0.0").Replace(",", ".")
                End If
                If DecimaliEne = 2 Then
                    C2 = Format(EneAttiva / 100.0R, "#######0.00").Replace(",", ".")
                    C3 = Format(EneReattiva / 100.0R, "#######0.00").Replace(",", ".")
                End If
                If DecimaliEne = 3 Then
                    C2 = Format(EneAttiva / 1000.0R, "#######0.000").Replace(",", ".")
                    C3 = Format(EneReattiva / 1000.0R, "#######0.000").Replace(",", ".")
                End If
                Pannello_Energie.Enabled = True
                LB_ENE_ATTIVA.BackColor = Color.PapayaWhip
                LB_ENE_REATTIVA.BackColor = Color.PapayaWhip
                LB_ENE_ATTIVA.Text = C2
                LB_ENE_REATTIVA.Text = C3

                Pannello_Pot_e_PF.Enabled = True
                ' Each power section is painted only when its enable bit is set. A disabled
                ' section keeps whatever its controls last showed.
                If F_Abilita_W Then
                    LB_POT_ATTIVA.Enabled = True
                    LB_POT_ATTIVA.BackColor = Color.Linen
                    LB_POT_ATTIVA.Text = Pot_Attiva

                    LB_SOGLIAW_ALTA_OFF.Text = Soglia_AltaW_OFF
                    ' The ">" prefix is added only when the OFF threshold is nonzero. Otherwise
                    ' the bare ON value is shown.
                    If Soglia_AltaW_OFF > 0 Then LB_SOGLIAW_ALTA_ON.Text = ">" & Soglia_AltaW_ON Else LB_SOGLIAW_ALTA_ON.Text = Soglia_AltaW_ON

                    LB_SOGLIAW_BASSA_OFF.Text = Soglia_BassaW_OFF
                    If Soglia_BassaW_ON > 0 Then LB_SOGLIAW_BASSA_ON.Text = "<" & Soglia_BassaW_ON Else LB_SOGLIAW_BASSA_ON.Text = Soglia_BassaW_ON

                    ' A threshold of zero makes its lamp take the panel colour, so it looks
                    ' absent. Otherwise the lamp is red while the device reports the alarm bit and
                    ' white when it does not.
                    If Soglia_AltaW_ON > 0 Then
                        If F_Alta_W_On Then LB_STATO_W_ALTA.BackColor = Colore_LedRosso_ON Else LB_STATO_W_ALTA.BackColor = Color.White
                    Else
                        LB_STATO_W_ALTA.BackColor = Pannello_Pot_e_PF.BackColor
                    End If

                    If Soglia_BassaW_ON > 0 Then
                        If F_Bassa_W_On Then LB_STATO_W_BASSA.BackColor = Colore_LedRosso_ON Else LB_STATO_W_BASSA.BackColor = Color.White
                    Else
                        LB_STATO_W_BASSA.BackColor = Pannello_Pot_e_PF.BackColor
                    End If

                    If F_W_Normale Then
                        ' With the normal flag set, the lamp turns yellow once power has reached
                        ' an OFF threshold, and green otherwise. For example, with
                        ' Soglia_AltaW_OFF 900, a power of 950 is yellow and 850 is green.
                        If (Soglia_AltaW_OFF > 0 And Pot_Attiva >= Soglia_AltaW_OFF) Or (Soglia_BassaW_OFF > 0 And Pot_Attiva <= Soglia_BassaW_OFF) Then LB_STATO_W_NORMALE.BackColor = Colore_LedGiallo_ON Else LB_STATO_W_NORMALE.BackColor = Colore_LedVerde_ON
                    Else
                        LB_STATO_W_NORMALE.BackColor = Color.White
                    End If
                End If

                ' Reactive power has only a high threshold, so only one alarm lamp and one yellow
                ' check are needed.
                If F_Abilita_Q Then
                    LB_POT_REATTIVA.Enabled = True
                    LB_POT_REATTIVA.BackColor = Color.Linen
                    LB_POT_REATTIVA.Text = Pot_Reattiva

                    LB_SOGLIAQ_ALTA_OFF.Text = Soglia_AltaQ_OFF
                    If Soglia_AltaQ_OFF > 0 Then LB_SOGLIAQ_ALTA_ON.Text = ">" & Soglia_AltaQ_ON Else LB_SOGLIAQ_ALTA_ON.Text = Soglia_AltaQ_ON

                    If Soglia_AltaQ_ON > 0 Then
                        If F_Alta_Q_On Then LB_STATO_Q_ALTA.BackColor = Colore_LedRosso_ON Else LB_STATO_Q_ALTA.BackColor = Color.White
                    Else
                        LB_STATO_Q_ALTA.BackColor = Pannello_Pot_e_PF.BackColor
                    End If

                    If F_Q_Normale Then
                        ' Yellow needs a nonzero OFF threshold and reactive power at or above it.
                        ' Otherwise a set normal flag shows green.
                        If (Soglia_AltaQ_OFF > 0 And Pot_Reattiva >= Soglia_AltaQ_OFF) Then LB_STATO_Q_NORMALE.BackColor = Colore_LedGiallo_ON Else LB_STATO_Q_NORMALE.BackColor = Colore_LedVerde_ON
                    Else
                        LB_STATO_Q_NORMALE.BackColor = Color.White
                    End If
                End If

                If F_Abilita_PF Then
                    LB_FATTORE_DI_POTENZA.Enabled = True
                    LB_FATTORE_DI_POTENZA.BackColor = Color.Linen
                    ' The power factor arrives scaled by 1000. For example, a raw 950 is shown as
                    ' 0.950, and the thresholds get the same scaling.
                    M = Format(PowerFactor / 1000.0R, "#######0.000").Replace(",", ".")
                    LB_FATTORE_DI_POTENZA.Text = M
                    LB_SOGLIAPF_BASSO_OFF.Text = Format(Soglia_BassoPF_OFF / 1000.0R, "#######0.000").Replace(",", ".")
                    ' A zero ON threshold drops the "<" prefix and hides the alarm lamp by giving
                    ' it the panel colour.
                    If Soglia_BassoPF_ON > 0 Then
                        LB_SOGLIAPF_BASSO_ON.Text = "<" & Format(Soglia_BassoPF_ON / 1000.0R, "#######0.000").Replace(",", ".")
                        If F_Basso_PF_On Then LB_STATO_PF_BASSO.BackColor = Colore_LedRosso_ON Else LB_STATO_PF_BASSO.BackColor = Color.White
                    Else
                        LB_SOGLIAPF_BASSO_ON.Text = Format(Soglia_BassoPF_ON / 1000.0R, "#######0.000").Replace(",", ".")
                        LB_STATO_PF_BASSO.BackColor = Pannello_Pot_e_PF.BackColor
                    End If

                    If F_PF_Normale Then
                        ' Yellow when the power factor is at or below a nonzero OFF threshold.
                        ' Otherwise a set normal flag shows green.
                        If Soglia_BassoPF_OFF > 0 And PowerFactor <= Soglia_BassoPF_OFF Then LB_STATO_PF_NORMALE.BackColor = Colore_LedGiallo_ON Else LB_STATO_PF_NORMALE.BackColor = Colore_LedVerde_ON
                    Else
                        LB_STATO_PF_NORMALE.BackColor = Color.White
                    End If
                End If

                '-------------------------------	-----------------------------------------------------
                '	Abilitazione pannello 3 Ingressi e 3 rele
                '-------------------------------	-----------------------------------------------------
                Pannello_3_Rele.Enabled = True

                ' The relay LED follows its hardware output bit, not the threshold flags.
                If F_Out_Rele1 Then LB_LED_STATO_RELE1.BackColor = Colore_LedRosso_ON Else LB_LED_STATO_RELE1.BackColor = Colore_LedRosso_OFF
                ' Codes 1 to 3 describe active-power thresholds, 4 and 5 reactive, and 6 and 7
                ' power factor. The label takes the colour of the matching section title. Code 0
                ' sets only the text. Any other code leaves all four labels as they were.
                Select Case Funzione_Rele1
                    Case 0
                        LB_FUNZIONE_RELE1.Text = "Nessuna"
                    Case 1 : LB_FUNZIONE_RELE1.Text = "Pot ATT>" : LB_FUNZIONE_RELE1.BackColor = LB_TITOLO_POT_ATTIVA.BackColor : LB_VAL_SOGLIAON_RELE1.Text = ">" & Soglia_AltaW_ON : LB_VAL_SOGLIAOFF_RELE1.Text = "<=" & Soglia_AltaW_OFF
                    ' Code 2 shows the band between the two OFF thresholds as the ON condition,
                    ' and the region outside the two ON thresholds as the OFF condition.
                    Case 2 : LB_FUNZIONE_RELE1.Text = "Pot ATT=" : LB_FUNZIONE_RELE1.BackColor = LB_TITOLO_POT_ATTIVA.BackColor : LB_VAL_SOGLIAON_RELE1.Text = Soglia_BassaW_OFF & " - " & Soglia_AltaW_OFF : LB_VAL_SOGLIAOFF_RELE1.Text = "<" & Soglia_BassaW_ON & " - >" & Soglia_AltaW_ON
                    Case 3 : LB_FUNZIONE_RELE1.Text = "Pot ATT<" : LB_FUNZIONE_RELE1.BackColor = LB_TITOLO_POT_ATTIVA.BackColor : LB_VAL_SOGLIAON_RELE1.Text = "<" & Soglia_BassaW_ON : LB_VAL_SOGLIAOFF_RELE1.Text = ">=" & Soglia_BassaW_OFF

                    Case 4 : LB_FUNZIONE_RELE1.Text = "Pot REA>" : LB_FUNZIONE_RELE1.BackColor = LB_TITOLO_POT_REATTIVA.BackColor : LB_VAL_SOGLIAON_RELE1.Text = ">" & Soglia_AltaQ_ON : LB_VAL_SOGLIAOFF_RELE1.Text = "<=" & Soglia_AltaQ_OFF
                    Case 5 : LB_FUNZIONE_RELE1.Text = "Pot REA=" : LB_FUNZIONE_RELE1.BackColor = LB_TITOLO_POT_REATTIVA.BackColor : LB_VAL_SOGLIAON_RELE1.Text = "<=" & Soglia_AltaQ_OFF : LB_VAL_SOGLIAOFF_RELE1.Text = ">" & Soglia_AltaQ_ON

                    ' The power-factor thresholds in the relay labels are shown raw, without the
                    ' division by 1000 used in the power-factor section.
                    Case 6 : LB_FUNZIONE_RELE1.Text = "FattPot-" : LB_FUNZIONE_RELE1.BackColor = LB_TITOLO_FATTORE_DI_POTENZA.BackColor : LB_VAL_SOGLIAON_RELE1.Text = "<" & Soglia_BassoPF_ON : LB_VAL_SOGLIAOFF_RELE1.Text = ">=" & Soglia_BassoPF_OFF
                    Case 7 : LB_FUNZIONE_RELE1.Text = "FattPot=" : LB_FUNZIONE_RELE1.BackColor = LB_TITOLO_FATTORE_DI_POTENZA.BackColor : LB_VAL_SOGLIAON_RELE1.Text = ">=" & Soglia_BassoPF_OFF : LB_VAL_SOGLIAOFF_RELE1.Text = "<" & Soglia_BassoPF_ON
                End Select

                If F_Out_Rele2 Then LB_LED_STATO_RELE2.BackColor = Colore_LedRosso_ON Else LB_LED_STATO_RELE2.BackColor = Colore_LedRosso_OFF
                Select Case Funzione_Rele2
                    Case 0
                        LB_FUNZIONE_RELE2.Text = "Nessuna"
                    Case 1 : LB_FUNZIONE_RELE2.Text = "Pot ATT>" : LB_FUNZIONE_RELE2.BackColor = LB_TITOLO_POT_ATTIVA.BackColor : LB_VAL_SOGLIAON_RELE2.Text = ">" & Soglia_AltaW_ON : LB_VAL_SOGLIAOFF_RELE2.Text = "<=" & Soglia_AltaW_OFF
                    Case 2 : LB_FUNZIONE_RELE2.Text = "Pot ATT=" : LB_FUNZIONE_RELE2.BackColor = LB_TITOLO_POT_ATTIVA.BackColor : LB_VAL_SOGLIAON_RELE2.Text = Soglia_BassaW_OFF & " - " & Soglia_AltaW_OFF : LB_VAL_SOGLIAOFF_RELE2.Text = "<" & Soglia_BassaW_ON & " - >" & Soglia_AltaW_ON
                    Case 3 : LB_FUNZIONE_RELE2.Text = "Pot ATT<" : LB_FUNZIONE_RELE2.BackColor = LB_TITOLO_POT_ATTIVA.BackColor : LB_VAL_SOGLIAON_RELE2.Text = "<" & Soglia_BassaW_ON : LB_VAL_SOGLIAOFF_RELE2.Text = ">=" & Soglia_BassaW_OFF

                    Case 4 : LB_FUNZIONE_RELE2.Text = "Pot REA>" : LB_FUNZIONE_RELE2.BackColor = LB_TITOLO_POT_REATTIVA.BackColor : LB_VAL_SOGLIAON_RELE2.Text = ">" & Soglia_AltaQ_ON : LB_VAL_SOGLIAOFF_RELE2.Text = "<=" & Soglia_AltaQ_OFF
                    Case 5 : LB_FUNZIONE_RELE2.Text = "Pot REA=" : LB_FUNZIONE_RELE2.BackColor = LB_TITOLO_POT_REATTIVA.BackColor : LB_VAL_SOGLIAON_RELE2.Text = "<=" & Soglia_AltaQ_OFF : LB_VAL_SOGLIAOFF_RELE2.Text = ">" & Soglia_AltaQ_ON

                    Case 6 : LB_FUNZIONE_RELE2.Text = "FattPot<" : LB_FUNZIONE_RELE2.BackColor = LB_TITOLO_FATTORE_DI_POTENZA.BackColor : LB_VAL_SOGLIAON_RELE2.Text = "<" & Soglia_BassoPF_ON : LB_VAL_SOGLIAOFF_RELE2.Text = ">=" & Soglia_BassoPF_OFF
                    Case 7 : LB_FUNZIONE_RELE2.Text = "FattPot=" : LB_FUNZIONE_RELE2.BackColor = LB_TITOLO_FATTORE_DI_POTENZA.BackColor : LB_VAL_SOGLIAON_RELE2.Text = ">=" & Soglia_BassoPF_OFF : LB_VAL_SOGLIAOFF_RELE2.Text = "<" & Soglia_BassoPF_ON
                End Select

                If F_Out_Rele3 Then LB_LED_STATO_RELE3.BackColor = Colore_LedRosso_ON Else LB_LED_STATO_RELE3.BackColor = Colore_LedRosso_OFF
                Select Case Funzione_Rele3
                    Case 0
                        LB_FUNZIONE_RELE3.Text = "Nessuna"
                    Case 1 : LB_FUNZIONE_RELE3.Text = "Pot ATT>" : LB_FUNZIONE_RELE3.BackColor = LB_TITOLO_POT_ATTIVA.BackColor : LB_VAL_SOGLIAON_RELE3.Text = ">" & Soglia_AltaW_ON : LB_VAL_SOGLIAOFF_RELE3.Text = "<=" & Soglia_AltaW_OFF
                    Case 2 : LB_FUNZIONE_RELE3.Text = "Pot ATT=" : LB_FUNZIONE_RELE3.BackColor = LB_TITOLO_POT_ATTIVA.BackColor : LB_VAL_SOGLIAON_RELE3.Text = Soglia_BassaW_OFF & " - " & Soglia_AltaW_OFF : LB_VAL_SOGLIAOFF_RELE3.Text = "<" & Soglia_BassaW_ON & " - >" & Soglia_AltaW_ON
                    Case 3 : LB_FUNZIONE_RELE3.Text = "Pot ATT<" : LB_FUNZIONE_RELE3.BackColor = LB_TITOLO_POT_ATTIVA.BackColor : LB_VAL_SOGLIAON_RELE3.Text = "<" & Soglia_BassaW_ON : LB_VAL_SOGLIAOFF_RELE3.Text = ">=" & Soglia_BassaW_OFF

                    Case 4 : LB_FUNZIONE_RELE3.Text = "Pot REA>" : LB_FUNZIONE_RELE3.BackColor = LB_TITOLO_POT_REATTIVA.BackColor : LB_VAL_SOGLIAON_RELE3.Text = ">" & Soglia_AltaQ_ON : LB_VAL_SOGLIAOFF_RELE3.Text = "<=" & Soglia_AltaQ_OFF
                    Case 5 : LB_FUNZIONE_RELE3.Text = "Pot REA=" : LB_FUNZIONE_RELE3.BackColor = LB_TITOLO_POT_REATTIVA.BackColor : LB_VAL_SOGLIAON_RELE3.Text = "<=" & Soglia_AltaQ_OFF : LB_VAL_SOGLIAOFF_RELE3.Text = ">" & Soglia_AltaQ_ON

                    Case 6 : LB_FUNZIONE_RELE3.Text = "FattPot<" : LB_FUNZIONE_RELE3.BackColor = LB_TITOLO_FATTORE_DI_POTENZA.BackColor : LB_VAL_SOGLIAON_RELE3.Text = "<" & Soglia_BassoPF_ON : LB_VAL_SOGLIAOFF_RELE3.Text = ">=" & Soglia_BassoPF_OFF
                    Case 7 : LB_FUNZIONE_RELE3.Text = "FattPot=" : LB_FUNZIONE_RELE3.BackColor = LB_TITOLO_FATTORE_DI_POTENZA.BackColor : LB_VAL_SOGLIAON_RELE3.Text = ">=" & Soglia_BassoPF_OFF : LB_VAL_SOGLIAOFF_RELE3.Text = "<" & Soglia_BassoPF_ON
                End Select

                ' The two input LEDs use the green colours, unlike the red used for the relays.
                If F_Ingresso_Corrente Then LB_LED_STATO_IN_CORR.BackColor = Colore_LedVerde_ON Else LB_LED_STATO_IN_CORR.BackColor = Colore_LedVerde_OFF
                If F_Ingresso_Tensione Then LB_LED_STATO_IN_TENS.BackColor = Colore_LedVerde_ON Else LB_LED_STATO_IN_TENS.BackColor = Colore_LedVerde_OFF

                '-------------------------------	-----------------------------------------------------
                '	Abilitazione pannello GSM
                '-------------------------------	-----------------------------------------------------
                Pannello_GSM.Enabled = True

                ' States are checked in a fixed priority: modem off, then network registered, then
                ' SIM error, then PIN rejected, and otherwise "NOP". Only the first matching state
                ' is shown.
                If F_GSM_Off Then
                    LB_STATO_GSM.Text = "OFF"
                    LB_STATO_GSM.BackColor = Pannello_GSM.BackColor
                    LB_LIVELLO_SEGNALE_GSM.Text = ""
                    LB_QUALITA_SEGNALE_GSM.Text = ""
                    LB_LED_ROSSO_GSM.BackColor = Colore_LedRosso_OFF
                    LB_LED_GIALLO_GSM.BackColor = Colore_LedGiallo_OFF
                    LB_LED_VERDE_GSM.BackColor = Colore_LedVerde_OFF
                    LB_DATA_GSM.Text = "gg.mm.aaaa"
                    LB_ORA_GSM.Text = "hh:mm,ss"
                Else
                    If F_GSM_NetOK Then
                        LB_STATO_GSM.Text = "OK"
                        LB_STATO_GSM.BackColor = Color.GreenYellow
                        LB_LIVELLO_SEGNALE_GSM.Text = LivelloSegnale_GSM
                        LB_QUALITA_SEGNALE_GSM.Text = QualitaSegnale_GSM
                        If F_Out_LedRossoGSM Then LB_LED_ROSSO_GSM.BackColor = Colore_LedRosso_ON Else LB_LED_ROSSO_GSM.BackColor = Colore_LedRosso_OFF
                        If F_Out_LedGialloGSM Then LB_LED_GIALLO_GSM.BackColor = Colore_LedGiallo_ON Else LB_LED_GIALLO_GSM.BackColor = Colore_LedGiallo_OFF
                        If F_Out_LedVerdeGSM Then LB_LED_VERDE_GSM.BackColor = Colore_LedVerde_ON Else LB_LED_VERDE_GSM.BackColor = Colore_LedVerde_OFF
                        ' The clock read from the modem is shown only in the registered state.
                        ' Every other state shows the placeholders "gg.mm.aaaa" and "hh:mm,ss".
                        LB_DATA_GSM.Text = Format(Giorno_GSM, "00") + "." + Format(Mese_GSM, "00") + "." + CStr(Anno_GSM)
                        LB_ORA_GSM.Text = Format(Ore_GSM, "00") + ":" + Format(Minuti_GSM, "00") + "," + Format(Secondi_GSM, "00")
                    Else
                        If F_GSM_SIM_Error Then
                            LB_STATO_GSM.Text = "SIM"
                            LB_STATO_GSM.BackColor = Color.Red
                            LB_LIVELLO_SEGNALE_GSM.Text = ""
                            LB_QUALITA_SEGNALE_GSM.Text = ""
                            LB_LED_ROSSO_GSM.BackColor = Colore_LedRosso_OFF
                            LB_LED_GIALLO_GSM.BackColor = Colore_LedGiallo_OFF
                            LB_LED_VERDE_GSM.BackColor = Colore_LedVerde_OFF
                            LB_DATA_GSM.Text = "gg.mm.aaaa"
                            LB_ORA_GSM.Text = "hh:mm,ss"
                        Else
                            If F_GSM_SIM_PIN_KO Then
                                LB_STATO_GSM.Text = "PIN"
                                LB_STATO_GSM.BackColor = Color.Red
                                LB_LIVELLO_SEGNALE_GSM.Text = ""
                                LB_QUALITA_SEGNALE_GSM.Text = ""
                                LB_LED_ROSSO_GSM.BackColor = Colore_LedRosso_OFF
                                LB_LED_GIALLO_GSM.BackColor = Colore_LedGiallo_OFF
                                LB_LED_VERDE_GSM.BackColor = Colore_LedVerde_OFF
                                LB_DATA_GSM.Text = "gg.mm.aaaa"
                                LB_ORA_GSM.Text = "hh:mm,ss"
                            Else
                                ' No other GSM flag is set: the signal values and modem LEDs are
                                ' still shown, but without a clock.
                                LB_STATO_GSM.Text = "NOP"
                                LB_STATO_GSM.BackColor = Color.Yellow
                                LB_LIVELLO_SEGNALE_GSM.Text = LivelloSegnale_GSM
                                LB_QUALITA_SEGNALE_GSM.Text = QualitaSegnale_GSM
                                If F_Out_LedRossoGSM Then LB_LED_ROSSO_GSM.BackColor = Colore_LedRosso_ON Else LB_LED_ROSSO_GSM.BackColor = Colore_LedRosso_OFF
                                If F_Out_LedGialloGSM Then LB_LED_GIALLO_GSM.BackColor = Colore_LedGiallo_ON Else LB_LED_GIALLO_GSM.BackColor = Colore_LedGiallo_OFF
                                If F_Out_LedVerdeGSM Then LB_LED_VERDE_GSM.BackColor = Colore_LedVerde_ON Else LB_LED_VERDE_GSM.BackColor = Colore_LedVerde_OFF

                                LB_DATA_GSM.Text = "gg.mm.aaaa"
                                LB_ORA_GSM.Text = "hh:mm,ss"
                            End If
                        End If
                    End If

                End If
                '-------------------------------	-----------------------------------------------------
                '	Visualizzo le informazioni nel pannello STRUMENTO
                '-------------------------------	-----------------------------------------------------
                LB_FW_VERSION.Text = Format(Modello, "00") + "-" + Format(Versione, "00") + "-" + Format(Revisione, "00") + "_" + Format(Giorno, "00") + "." + Format(Mese, "00") + ".20" + Format(Anno, "00")
                ' Bootloader major and minor come from the high and low bytes of one register,
                ' each padded to two digits.
                LB_BOOTVERSION.Text = Format(BootMajor, "00") + "." + Format(BootMinor, "00")

                ' Both words at 65535 (65535 × 65536 + 65535 = 4294967295) are shown as a dash
                ' instead of a number.
                If SerialNumber <> 4294967295 Then
                    LB_SERIAL_NUMBER.Text = SerialNumber
                Else
                    LB_SERIAL_NUMBER.Text = "-"
                End If
                ' Reached only after every panel has been painted from a valid product code.
                Risultato = 1
            End If
        Else
        End If

        ' Also returns the initial 0 when no reply carried any registers, without changing any
        ' control.
        Return Risultato

    End Function



    ''' <summary>Raised by a failed reply; the next reply with data resets the display once.</summary>
    Public F_ErrCom As Boolean = False

    ''' <summary>
    ''' The disconnected view, shown at load, on STOP and once after a communication error: every
    ''' panel greyed out, no values, every lamp off.
    ''' </summary>
    Public Sub Initialize_Display() Handles Me.Load
        ' Greying the four panels mirrors the failed-reply path in Update_Display, which disables
        ' the same panels.
        Pannello_Energie.Enabled = False
        Pannello_Pot_e_PF.Enabled = False
        Pannello_3_Rele.Enabled = False
        Pannello_GSM.Enabled = False
        ' Value labels lose their text and get the neutral background, replacing the coloured
        ' backgrounds that Update_Display sets.
        For Each valore In {LB_ENE_ATTIVA, LB_ENE_REATTIVA, LB_POT_ATTIVA, LB_POT_REATTIVA, LB_FATTORE_DI_POTENZA}
            valore.Text = ""
            valore.BackColor = Color.Gainsboro
        Next
        ' Threshold, relay, GSM and instrument labels are emptied. The relay-function backgrounds
        ' are not reset here.
        For Each testo In {LB_SOGLIAW_ALTA_ON, LB_SOGLIAW_ALTA_OFF, LB_SOGLIAW_BASSA_ON, LB_SOGLIAW_BASSA_OFF, LB_SOGLIAQ_ALTA_ON, LB_SOGLIAQ_ALTA_OFF,
                           LB_SOGLIAPF_BASSO_ON, LB_SOGLIAPF_BASSO_OFF, LB_FUNZIONE_RELE1, LB_FUNZIONE_RELE2, LB_FUNZIONE_RELE3,
                           LB_VAL_SOGLIAON_RELE1, LB_VAL_SOGLIAOFF_RELE1, LB_VAL_SOGLIAON_RELE2, LB_VAL_SOGLIAOFF_RELE2, LB_VAL_SOGLIAON_RELE3, LB_VAL_SOGLIAOFF_RELE3,
                           LB_STATO_GSM, LB_LIVELLO_SEGNALE_GSM, LB_QUALITA_SEGNALE_GSM, LB_FW_VERSION, LB_BOOTVERSION, LB_SERIAL_NUMBER}
            testo.Text = ""
        Next
        ' The status lamps go back to white, the colour Update_Display uses for an enabled
        ' threshold whose alarm is inactive.
        For Each lampada In {LB_STATO_W_ALTA, LB_STATO_W_NORMALE, LB_STATO_W_BASSA, LB_STATO_Q_ALTA, LB_STATO_Q_NORMALE, LB_STATO_PF_BASSO, LB_STATO_PF_NORMALE}
            lampada.BackColor = Color.White
        Next
        ' All LED labels get the same red-off colour, whatever colour they show when lit.
        For Each led In {LB_LED_STATO_RELE1, LB_LED_STATO_RELE2, LB_LED_STATO_RELE3, LB_LED_ROSSO_GSM, LB_LED_GIALLO_GSM, LB_LED_VERDE_GSM, LB_LED_STATO_IN_TENS, LB_LED_STATO_IN_CORR}
            led.BackColor = Colore_LedRosso_OFF
        Next
        ' The GSM state label blends into its panel, and the date and time fields get the same
        ' placeholders used for every GSM state without a clock.
        LB_STATO_GSM.BackColor = Pannello_GSM.BackColor
        LB_DATA_GSM.Text = "gg.mm.aaaa"
        LB_ORA_GSM.Text = "hh:mm,ss"
    End Sub

End Class
