' Declares the designer-generated half of the instrument form: the WithEvents controls it shows
' and, for each reading, a constant register address paired with the field that caches the value.
' Addresses are written as 0 plus an offset, and most readings sit in the block from 512 upward,
' while the relay thresholds sit lower, from 261 to 270. Several constants are paired with two
' fields or with a set of Boolean flags, so one address fills more than one field. The constructor
' builds the controls, and Dispose releases the component container before handing off to the base
' form.
Imports System.IO.Ports
Imports Skinner


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_BY11250
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls are declared WithEvents so that methods of the class can bind to their events with
    ''' Handles clauses; the numbered Label fields give no hint of their role from the name alone.
    ''' </summary>
    Friend WithEvents Pannello_Pot_e_PF As System.Windows.Forms.Panel
    Friend WithEvents LB_TITOLO_POT_ATTIVA As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LB_FATTORE_DI_POTENZA As System.Windows.Forms.Label
    Friend WithEvents LB_TITOLO_FATTORE_DI_POTENZA As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LB_POT_REATTIVA As System.Windows.Forms.Label
    Friend WithEvents LB_TITOLO_POT_REATTIVA As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LB_POT_ATTIVA As System.Windows.Forms.Label
    Friend WithEvents Pannello_Energie As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each energy LED is declared twice, as a PictureBox here and as an LB_LED_ENE label further
    ''' down, so changing how an energy LED is drawn means checking both.
    ''' </summary>
    Friend WithEvents PB_LED_ENE_REATTIVA As System.Windows.Forms.PictureBox
    Friend WithEvents LB_ENE_REATTIVA As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PB_LED_ENE_ATTIVA As System.Windows.Forms.PictureBox
    Friend WithEvents LB_ENE_ATTIVA As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Pannello_GSM As System.Windows.Forms.Panel
    Friend WithEvents LB_LIVELLO_SEGNALE_GSM As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents LB_STATO_GSM As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents LB_DATA_GSM As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' Three GSM LED labels, matching the three GSM LED output flags and the three on/off colour
    ''' pairs declared further down.
    ''' </summary>
    Friend WithEvents LB_LED_VERDE_GSM As System.Windows.Forms.Label
    Friend WithEvents LB_LED_GIALLO_GSM As System.Windows.Forms.Label
    Friend WithEvents LB_LED_ROSSO_GSM As System.Windows.Forms.Label
    Friend WithEvents LB_QUALITA_SEGNALE_GSM As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents LB_ORA_GSM As System.Windows.Forms.Label
    Friend WithEvents LB_SOGLIAW_ALTA_OFF As System.Windows.Forms.Label
    Friend WithEvents LB_STATO_W_BASSA As System.Windows.Forms.Label
    Friend WithEvents LB_STATO_W_NORMALE As System.Windows.Forms.Label
    Friend WithEvents LB_STATO_W_ALTA As System.Windows.Forms.Label
    Friend WithEvents LB_SOGLIAW_BASSA_ON As System.Windows.Forms.Label
    Friend WithEvents LB_SOGLIAW_BASSA_OFF As System.Windows.Forms.Label
    Friend WithEvents LB_SOGLIAW_ALTA_ON As System.Windows.Forms.Label
    Friend WithEvents LB_STATO_PF_BASSO As System.Windows.Forms.Label
    Friend WithEvents LB_STATO_PF_NORMALE As System.Windows.Forms.Label
    Friend WithEvents LB_SOGLIAPF_BASSO_ON As System.Windows.Forms.Label
    Friend WithEvents LB_SOGLIAPF_BASSO_OFF As System.Windows.Forms.Label
    Friend WithEvents LB_SOGLIAQ_ALTA_OFF As System.Windows.Forms.Label
    Friend WithEvents LB_STATO_Q_NORMALE As System.Windows.Forms.Label
    Friend WithEvents LB_STATO_Q_ALTA As System.Windows.Forms.Label
    Friend WithEvents LB_SOGLIAQ_ALTA_ON As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LB_FW_VERSION As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LB_SERIAL_NUMBER As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LB_BOOTVERSION As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TableLayoutPanel holding one Panel per relay; each Panel_ReleN repeats the same set of
    ''' labels, so a layout change for one relay has to be repeated for the other two to keep them
    ''' alike.
    ''' </summary>
    Friend WithEvents Pannello_3_Rele As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel_Rele1 As System.Windows.Forms.Panel
    Friend WithEvents LB_VAL_SOGLIAOFF_RELE1 As System.Windows.Forms.Label
    Friend WithEvents LB_VAL_SOGLIAON_RELE1 As System.Windows.Forms.Label
    Friend WithEvents LB_FUNZIONE_RELE1 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LB_LED_STATO_RELE1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel_Rele3 As System.Windows.Forms.Panel
    Friend WithEvents LB_VAL_SOGLIAOFF_RELE3 As System.Windows.Forms.Label
    Friend WithEvents LB_VAL_SOGLIAON_RELE3 As System.Windows.Forms.Label
    Friend WithEvents LB_FUNZIONE_RELE3 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents LB_LED_STATO_RELE3 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Panel_Rele2 As System.Windows.Forms.Panel
    Friend WithEvents LB_VAL_SOGLIAOFF_RELE2 As System.Windows.Forms.Label
    Friend WithEvents LB_VAL_SOGLIAON_RELE2 As System.Windows.Forms.Label
    Friend WithEvents LB_FUNZIONE_RELE2 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents LB_LED_STATO_RELE2 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel_Ingresso_Corrente As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel_Ingresso_Tensione As System.Windows.Forms.Panel
    Friend WithEvents LB_LED_STATO_IN_TENS As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LB_LED_STATO_IN_CORR As System.Windows.Forms.Label
    Friend WithEvents LB_LED_ENE_REATTIVA As System.Windows.Forms.Label
    Friend WithEvents LB_LED_ENE_ATTIVA As System.Windows.Forms.Label

#Region "INPUT REGISTERS ADDRESSES"

    '-----------------------------------------------------------------------------
    'Registra in lettura le informazioni prodotto
    '-----------------------------------------------------------------------------

    Private Const K_Addr_ProductCode As Integer = 0 + 512
    Private ProductCode As Integer = 0

    ''' <summary>
    ''' Product code at 512 and serial number at 514 are two apart, as are serial number and 516, so
    ''' each of these constants leaves room for two registers; SerialNumber is a Double, unlike the
    ''' Integer product code.
    ''' </summary>
    Private Const K_Addr_SerialNumber As Integer = 0 + 514
    Private SerialNumber As Double = 0

    ''' <summary>
    ''' From here a single address is paired with two fields: Modello and Versione share 516,
    ''' Revisione and Giorno 517, Mese and Anno 518.
    ''' </summary>
    Private Const K_Addr_ModelloVersione As Integer = 0 + 516
    Private Modello As Integer = 0
    Private Versione As Integer = 0

    Private Const K_Addr_RevisioneGiorno As Integer = 0 + 517
    Private Revisione As Integer = 0
    Private Giorno As Integer = 0

    Private Const K_Addr_MeseAnno As Integer = 0 + 518
    Private Mese As Integer = 0
    Private Anno As Integer = 0

    ''' <summary>
    ''' The bootloader address 521 follows a gap at 519 and 520, which no constant here names;
    ''' BootMajor and BootMinor share it.
    ''' </summary>
    Private Const K_Addr_Bootloader As Integer = 0 + 521
    Private BootMajor As Integer = 0
    Private BootMinor As Integer = 0

    '-----------------------------------------------------------------------------
    'Registra in lettura misure, ingressi digitali e stato delle uscite digitali
    '-----------------------------------------------------------------------------

#Region "DATI GRANDEZZE MISURATE"

    ''' <summary>
    ''' Energy constants are not in address order: the decimal count is at 537, after active energy
    ''' at 533 and reactive energy at 535, which are two apart.
    ''' </summary>
    Private Const K_Addr_NumDecimaliEne As Integer = 0 + 537
    Private DecimaliEne As Integer = 0
    Private Const K_Addr_EneAttiva As Integer = 0 + 533
    Private EneAttiva As Double = 0
    Private Const K_Addr_EneReattiva As Integer = 0 + 535
    Private EneReattiva As Double = 0

    ''' <summary>
    ''' Enable flags at 551 feed three Booleans, one each for W, Q and PF; the same three quantities
    ''' have threshold flags at 549 and threshold values from 261 to 270.
    ''' </summary>
    Private Const K_Addr_FlagsAbilitazioni As Integer = 0 + 551
    Private F_Abilita_W As Boolean = False
    Private F_Abilita_Q As Boolean = False
    Private F_Abilita_PF As Boolean = False

    ''' <summary>
    ''' Powers are spaced two apart, 542, 544 and 546, yet held as Integer, while PowerFactor at 548
    ''' is a Double followed directly by the threshold flags at 549.
    ''' </summary>
    Private Const K_Addr_PotAttiva As Integer = 0 + 542
    Private Pot_Attiva As Integer = 0
    Private Const K_Addr_PotReattiva As Integer = 0 + 544
    Private Pot_Reattiva As Integer = 0
    Private Const K_Addr_PotApparente As Integer = 0 + 546
    Private Pot_Apparente As Integer = 0
    Private Const K_Addr_PowerFactor As Integer = 0 + 548
    Private PowerFactor As Double = 0
    Private Const K_Addr_FlagsSoglie As Integer = 0 + 549

    ''' <summary>
    ''' Seven Booleans come from the single flags address 549: W has high, normal and low states, Q
    ''' only high and normal, PF only low and normal, matching the threshold labels declared above.
    ''' </summary>
    Private F_Alta_W_On As Boolean = False
    Private F_W_Normale As Boolean = False
    Private F_Bassa_W_On As Boolean = False
    Private F_Alta_Q_On As Boolean = False
    Private F_Q_Normale As Boolean = False
    Private F_Basso_PF_On As Boolean = False
    Private F_PF_Normale As Boolean = False

#End Region

#Region "STATI USCITE DIGITALI"

    ''' <summary>
    ''' Output flags at 526 cover eight Booleans: three relays, the SMS receive and transmit LEDs
    ''' and the three GSM LEDs. The address lies inside the GSM block, between signal quality at 524
    ''' and the GSM year at 527.
    ''' </summary>
    Private Const K_Addr_FlagsHWOutputs As Integer = 0 + 526
    Private F_Out_Rele1 As Boolean = False
    Private F_Out_Rele2 As Boolean = False
    Private F_Out_Rele3 As Boolean = False
    Private F_Out_LedRxSMS As Boolean = False
    Private F_Out_LedTxSMS As Boolean = False
    Private F_Out_LedRossoGSM As Boolean = False
    Private F_Out_LedGialloGSM As Boolean = False
    Private F_Out_LedVerdeGSM As Boolean = False

#End Region

#Region "PARAMETRI RELE"
    ''' <summary>
    ''' Relay functions take three consecutive addresses, 552 to 554, one Integer per relay.
    ''' </summary>
    Private Const K_Addr_FunzioneRele1 As Integer = 0 + 552
    Private Funzione_Rele1 As Integer = 0
    Private Const K_Addr_FunzioneRele2 As Integer = 0 + 553
    Private Funzione_Rele2 As Integer = 0
    Private Const K_Addr_FunzioneRele3 As Integer = 0 + 554
    Private Funzione_Rele3 As Integer = 0


    ''' <summary>
    ''' For W the high pair lists ON before OFF (261, 262) but the low pair lists OFF before ON
    ''' (263, 264), so the order of one pair says nothing about the other.
    ''' </summary>
    Private Const K_Addr_Soglia_AltaW_ON As Integer = 0 + 261
    Private Soglia_AltaW_ON As Integer = 0

    Private Const K_Addr_Soglia_AltaW_OFF As Integer = 0 + 262
    Private Soglia_AltaW_OFF As Integer = 0


    Private Const K_Addr_Soglia_BassaW_OFF As Integer = 0 + 263
    Private Soglia_BassaW_OFF As Integer = 0

    Private Const K_Addr_Soglia_BassaW_ON As Integer = 0 + 264
    Private Soglia_BassaW_ON As Integer = 0

    ''' <summary>
    ''' Address 265 has no constant here; Q has only a high pair, ON at 266 and OFF at 267.
    ''' </summary>
    Private Const K_Addr_Soglia_AltaQ_ON As Integer = 0 + 266
    Private Soglia_AltaQ_ON As Integer = 0
    Private Const K_Addr_Soglia_AltaQ_OFF As Integer = 0 + 267
    Private Soglia_AltaQ_OFF As Integer = 0
    ''' <summary>
    ''' Address 268 is skipped as well; PF has only a low pair, again with OFF at 269 before ON at
    ''' 270.
    ''' </summary>
    Private Const K_Addr_Soglia_BassoPF_OFF As Integer = 0 + 269
    Private Soglia_BassoPF_OFF As Integer = 0
    Private Const K_Addr_Soglia_BassoPF_ON As Integer = 0 + 270
    Private Soglia_BassoPF_ON As Integer = 0
#End Region

#Region "STATO GSM"
    ''' <summary>
    ''' Four GSM Booleans share the flags address 522, followed by signal level at 523 and signal
    ''' quality at 524 as separate Integers.
    ''' </summary>
    Private Const K_Addr_FlagsGSM As Integer = 0 + 522
    Private F_GSM_Off As Boolean = False
    Private F_GSM_NetOK As Boolean = False
    Private F_GSM_SIM_Error As Boolean = False
    Private F_GSM_SIM_PIN_KO As Boolean = False

    Private Const K_Addr_LivelloSegnaleGSM As Integer = 0 + 523
    Private LivelloSegnale_GSM As Integer = 0

    Private Const K_Addr_QualitaSegnaleGSM As Integer = 0 + 524
    Private QualitaSegnale_GSM As Integer = 0

    ''' <summary>
    ''' The GSM date and time take one address per part, six consecutive addresses from 527 to 532,
    ''' each cached as its own Integer.
    ''' </summary>
    Private Const K_Addr_GSM_Anno As Integer = 0 + 527
    Private Anno_GSM As Integer = 0
    Private Const K_Addr_GSM_Mese As Integer = 0 + 528
    Private Mese_GSM As Integer = 0
    Private Const K_Addr_GSM_Giorno As Integer = 0 + 529
    Private Giorno_GSM As Integer = 0
    Private Const K_Addr_GSM_Ore As Integer = 0 + 530
    Private Ore_GSM As Integer = 0
    Private Const K_Addr_GSM_Minuti As Integer = 0 + 531
    Private Minuti_GSM As Integer = 0
    Private Const K_Addr_GSM_Secondi As Integer = 0 + 532
    Private Secondi_GSM As Integer = 0
#End Region

#Region "STATO INGRESSI"
    ''' <summary>
    ''' Input flags at 555 feed two Booleans; inside a class Dim declares them Private, the same
    ''' access as the fields above.
    ''' </summary>
    Private Const K_Addr_Flags_Ingressi As Integer = 0 + 555
    Dim F_Ingresso_Tensione As Boolean = False
    Dim F_Ingresso_Corrente As Boolean = False
#End Region


#End Region


#Region "COLORE LED"
    ''' <summary>
    ''' Every LED off colour is Gainsboro, so unlit LEDs look alike whatever colour they show when
    ''' on. These are fields, not constants, so they can be changed at run time.
    ''' </summary>
    Private Colore_LedRosso_OFF As System.Drawing.Color = Color.Gainsboro
    Private Colore_LedRosso_ON As System.Drawing.Color = Color.Red

    Private Colore_LedGiallo_OFF As System.Drawing.Color = Color.Gainsboro
    Private Colore_LedGiallo_ON As System.Drawing.Color = Color.Yellow

    Private Colore_LedVerde_OFF As System.Drawing.Color = Color.Gainsboro
    Private Colore_LedVerde_ON As System.Drawing.Color = Color.GreenYellow
#End Region


#Region " ENERGIE PARZIALI "
    ''' <summary>
    ''' Partial T1 energies sit at 538 and 540, between the decimal count at 537 and active power at
    ''' 542, two addresses apart like the energy totals.
    ''' </summary>
    Private Const K_Addr_T1_Attiva As Integer = 0 + 538
    Private T1_Attiva As Double = 0

    Private Const K_Addr_T1_Reattiva As Integer = 0 + 540
    Private T1_Reattiva As Double = 0

#End Region

    ''' <summary>
    ''' The WithEvents fields start as Nothing and are set up by InitializeComponent, so any code
    ''' touching the controls must run after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' components stays Nothing when the form owns no designer components, and disposing is
            ' False on the finalizer path, where managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
