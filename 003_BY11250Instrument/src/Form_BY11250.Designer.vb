Partial Class Form_BY11250
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Pannello_Pot_e_PF = New System.Windows.Forms.Panel
        Me.LB_STATO_PF_BASSO = New System.Windows.Forms.Label
        Me.LB_STATO_PF_NORMALE = New System.Windows.Forms.Label
        Me.LB_SOGLIAPF_BASSO_ON = New System.Windows.Forms.Label
        Me.LB_SOGLIAPF_BASSO_OFF = New System.Windows.Forms.Label
        Me.LB_SOGLIAQ_ALTA_OFF = New System.Windows.Forms.Label
        Me.LB_STATO_Q_NORMALE = New System.Windows.Forms.Label
        Me.LB_STATO_Q_ALTA = New System.Windows.Forms.Label
        Me.LB_SOGLIAQ_ALTA_ON = New System.Windows.Forms.Label
        Me.LB_SOGLIAW_ALTA_OFF = New System.Windows.Forms.Label
        Me.LB_STATO_W_BASSA = New System.Windows.Forms.Label
        Me.LB_STATO_W_NORMALE = New System.Windows.Forms.Label
        Me.LB_STATO_W_ALTA = New System.Windows.Forms.Label
        Me.LB_SOGLIAW_BASSA_ON = New System.Windows.Forms.Label
        Me.LB_SOGLIAW_BASSA_OFF = New System.Windows.Forms.Label
        Me.LB_SOGLIAW_ALTA_ON = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.LB_FATTORE_DI_POTENZA = New System.Windows.Forms.Label
        Me.LB_TITOLO_FATTORE_DI_POTENZA = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.LB_POT_REATTIVA = New System.Windows.Forms.Label
        Me.LB_TITOLO_POT_REATTIVA = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.LB_POT_ATTIVA = New System.Windows.Forms.Label
        Me.LB_TITOLO_POT_ATTIVA = New System.Windows.Forms.Label
        Me.Pannello_Energie = New System.Windows.Forms.Panel
        Me.LB_LED_ENE_REATTIVA = New System.Windows.Forms.Label
        Me.LB_LED_ENE_ATTIVA = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PB_LED_ENE_REATTIVA = New System.Windows.Forms.PictureBox
        Me.LB_ENE_REATTIVA = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.PB_LED_ENE_ATTIVA = New System.Windows.Forms.PictureBox
        Me.LB_ENE_ATTIVA = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Pannello_GSM = New System.Windows.Forms.Panel
        Me.LB_LED_VERDE_GSM = New System.Windows.Forms.Label
        Me.LB_LED_GIALLO_GSM = New System.Windows.Forms.Label
        Me.LB_LED_ROSSO_GSM = New System.Windows.Forms.Label
        Me.LB_QUALITA_SEGNALE_GSM = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.LB_ORA_GSM = New System.Windows.Forms.Label
        Me.LB_DATA_GSM = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.LB_LIVELLO_SEGNALE_GSM = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.LB_STATO_GSM = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LB_BOOTVERSION = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.LB_SERIAL_NUMBER = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.LB_FW_VERSION = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Pannello_3_Rele = New System.Windows.Forms.TableLayoutPanel
        Me.Panel_Rele3 = New System.Windows.Forms.Panel
        Me.LB_VAL_SOGLIAOFF_RELE3 = New System.Windows.Forms.Label
        Me.LB_VAL_SOGLIAON_RELE3 = New System.Windows.Forms.Label
        Me.LB_FUNZIONE_RELE3 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.LB_LED_STATO_RELE3 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Panel_Rele2 = New System.Windows.Forms.Panel
        Me.LB_VAL_SOGLIAOFF_RELE2 = New System.Windows.Forms.Label
        Me.LB_VAL_SOGLIAON_RELE2 = New System.Windows.Forms.Label
        Me.LB_FUNZIONE_RELE2 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.LB_LED_STATO_RELE2 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Panel_Rele1 = New System.Windows.Forms.Panel
        Me.LB_VAL_SOGLIAOFF_RELE1 = New System.Windows.Forms.Label
        Me.LB_VAL_SOGLIAON_RELE1 = New System.Windows.Forms.Label
        Me.LB_FUNZIONE_RELE1 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.LB_LED_STATO_RELE1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel_Ingresso_Tensione = New System.Windows.Forms.Panel
        Me.LB_LED_STATO_IN_TENS = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Panel_Ingresso_Corrente = New System.Windows.Forms.Panel
        Me.LB_LED_STATO_IN_CORR = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Pannello_Pot_e_PF.SuspendLayout()
        Me.Pannello_Energie.SuspendLayout()
        CType(Me.PB_LED_ENE_REATTIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_LED_ENE_ATTIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pannello_GSM.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Pannello_3_Rele.SuspendLayout()
        Me.Panel_Rele3.SuspendLayout()
        Me.Panel_Rele2.SuspendLayout()
        Me.Panel_Rele1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel_Ingresso_Tensione.SuspendLayout()
        Me.Panel_Ingresso_Corrente.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pannello_Pot_e_PF
        '
        Me.Pannello_Pot_e_PF.BackColor = System.Drawing.Color.LightGray
        Me.Pannello_Pot_e_PF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_STATO_PF_BASSO)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_STATO_PF_NORMALE)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_SOGLIAPF_BASSO_ON)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_SOGLIAPF_BASSO_OFF)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_SOGLIAQ_ALTA_OFF)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_STATO_Q_NORMALE)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_STATO_Q_ALTA)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_SOGLIAQ_ALTA_ON)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_SOGLIAW_ALTA_OFF)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_STATO_W_BASSA)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_STATO_W_NORMALE)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_STATO_W_ALTA)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_SOGLIAW_BASSA_ON)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_SOGLIAW_BASSA_OFF)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_SOGLIAW_ALTA_ON)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.Label11)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_FATTORE_DI_POTENZA)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_TITOLO_FATTORE_DI_POTENZA)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.Label8)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_POT_REATTIVA)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_TITOLO_POT_REATTIVA)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.Label7)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_POT_ATTIVA)
        Me.Pannello_Pot_e_PF.Controls.Add(Me.LB_TITOLO_POT_ATTIVA)
        Me.Pannello_Pot_e_PF.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pannello_Pot_e_PF.Location = New System.Drawing.Point(0, 142)
        Me.Pannello_Pot_e_PF.Name = "Pannello_Pot_e_PF"
        Me.Pannello_Pot_e_PF.Size = New System.Drawing.Size(639, 183)
        Me.Pannello_Pot_e_PF.TabIndex = 9
        '
        'LB_STATO_PF_BASSO
        '
        Me.LB_STATO_PF_BASSO.BackColor = System.Drawing.Color.LightGray
        Me.LB_STATO_PF_BASSO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_STATO_PF_BASSO.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_STATO_PF_BASSO.Location = New System.Drawing.Point(K_Addr_GSM_Anno, 153)
        Me.LB_STATO_PF_BASSO.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_STATO_PF_BASSO.Name = "LB_STATO_PF_BASSO"
        Me.LB_STATO_PF_BASSO.Size = New System.Drawing.Size(48, 13)
        Me.LB_STATO_PF_BASSO.TabIndex = 41
        Me.LB_STATO_PF_BASSO.Text = "BASSO"
        Me.LB_STATO_PF_BASSO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_STATO_PF_NORMALE
        '
        Me.LB_STATO_PF_NORMALE.BackColor = System.Drawing.Color.LightGray
        Me.LB_STATO_PF_NORMALE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_STATO_PF_NORMALE.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_STATO_PF_NORMALE.Location = New System.Drawing.Point(K_Addr_GSM_Anno, 138)
        Me.LB_STATO_PF_NORMALE.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_STATO_PF_NORMALE.Name = "LB_STATO_PF_NORMALE"
        Me.LB_STATO_PF_NORMALE.Size = New System.Drawing.Size(48, 13)
        Me.LB_STATO_PF_NORMALE.TabIndex = 40
        Me.LB_STATO_PF_NORMALE.Text = "NORMALE"
        Me.LB_STATO_PF_NORMALE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_SOGLIAPF_BASSO_ON
        '
        Me.LB_SOGLIAPF_BASSO_ON.BackColor = System.Drawing.Color.LightGray
        Me.LB_SOGLIAPF_BASSO_ON.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_SOGLIAPF_BASSO_ON.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_SOGLIAPF_BASSO_ON.Location = New System.Drawing.Point(476, 153)
        Me.LB_SOGLIAPF_BASSO_ON.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_SOGLIAPF_BASSO_ON.Name = "LB_SOGLIAPF_BASSO_ON"
        Me.LB_SOGLIAPF_BASSO_ON.Size = New System.Drawing.Size(48, 13)
        Me.LB_SOGLIAPF_BASSO_ON.TabIndex = 39
        Me.LB_SOGLIAPF_BASSO_ON.Text = "<0.950"
        Me.LB_SOGLIAPF_BASSO_ON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_SOGLIAPF_BASSO_OFF
        '
        Me.LB_SOGLIAPF_BASSO_OFF.BackColor = System.Drawing.Color.LightGray
        Me.LB_SOGLIAPF_BASSO_OFF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_SOGLIAPF_BASSO_OFF.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_SOGLIAPF_BASSO_OFF.Location = New System.Drawing.Point(578, 153)
        Me.LB_SOGLIAPF_BASSO_OFF.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_SOGLIAPF_BASSO_OFF.Name = "LB_SOGLIAPF_BASSO_OFF"
        Me.LB_SOGLIAPF_BASSO_OFF.Size = New System.Drawing.Size(48, 13)
        Me.LB_SOGLIAPF_BASSO_OFF.TabIndex = 38
        Me.LB_SOGLIAPF_BASSO_OFF.Text = "0.960"
        Me.LB_SOGLIAPF_BASSO_OFF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_SOGLIAQ_ALTA_OFF
        '
        Me.LB_SOGLIAQ_ALTA_OFF.BackColor = System.Drawing.Color.LightGray
        Me.LB_SOGLIAQ_ALTA_OFF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_SOGLIAQ_ALTA_OFF.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_SOGLIAQ_ALTA_OFF.Location = New System.Drawing.Point(476, 67)
        Me.LB_SOGLIAQ_ALTA_OFF.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_SOGLIAQ_ALTA_OFF.Name = "LB_SOGLIAQ_ALTA_OFF"
        Me.LB_SOGLIAQ_ALTA_OFF.Size = New System.Drawing.Size(48, 13)
        Me.LB_SOGLIAQ_ALTA_OFF.TabIndex = 37
        Me.LB_SOGLIAQ_ALTA_OFF.Text = "0"
        Me.LB_SOGLIAQ_ALTA_OFF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_STATO_Q_NORMALE
        '
        Me.LB_STATO_Q_NORMALE.BackColor = System.Drawing.Color.LightGray
        Me.LB_STATO_Q_NORMALE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_STATO_Q_NORMALE.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_STATO_Q_NORMALE.Location = New System.Drawing.Point(K_Addr_GSM_Anno, 83)
        Me.LB_STATO_Q_NORMALE.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_STATO_Q_NORMALE.Name = "LB_STATO_Q_NORMALE"
        Me.LB_STATO_Q_NORMALE.Size = New System.Drawing.Size(48, 13)
        Me.LB_STATO_Q_NORMALE.TabIndex = 36
        Me.LB_STATO_Q_NORMALE.Text = "NORMALE"
        Me.LB_STATO_Q_NORMALE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_STATO_Q_ALTA
        '
        Me.LB_STATO_Q_ALTA.BackColor = System.Drawing.Color.LightGray
        Me.LB_STATO_Q_ALTA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_STATO_Q_ALTA.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_STATO_Q_ALTA.Location = New System.Drawing.Point(K_Addr_GSM_Anno, 67)
        Me.LB_STATO_Q_ALTA.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_STATO_Q_ALTA.Name = "LB_STATO_Q_ALTA"
        Me.LB_STATO_Q_ALTA.Size = New System.Drawing.Size(48, 13)
        Me.LB_STATO_Q_ALTA.TabIndex = 35
        Me.LB_STATO_Q_ALTA.Text = "ALTA"
        Me.LB_STATO_Q_ALTA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_SOGLIAQ_ALTA_ON
        '
        Me.LB_SOGLIAQ_ALTA_ON.BackColor = System.Drawing.Color.LightGray
        Me.LB_SOGLIAQ_ALTA_ON.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_SOGLIAQ_ALTA_ON.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_SOGLIAQ_ALTA_ON.Location = New System.Drawing.Point(578, 67)
        Me.LB_SOGLIAQ_ALTA_ON.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_SOGLIAQ_ALTA_ON.Name = "LB_SOGLIAQ_ALTA_ON"
        Me.LB_SOGLIAQ_ALTA_ON.Size = New System.Drawing.Size(48, 13)
        Me.LB_SOGLIAQ_ALTA_ON.TabIndex = 34
        Me.LB_SOGLIAQ_ALTA_ON.Text = "0"
        Me.LB_SOGLIAQ_ALTA_ON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_SOGLIAW_ALTA_OFF
        '
        Me.LB_SOGLIAW_ALTA_OFF.BackColor = System.Drawing.Color.LightGray
        Me.LB_SOGLIAW_ALTA_OFF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_SOGLIAW_ALTA_OFF.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_SOGLIAW_ALTA_OFF.Location = New System.Drawing.Point(476, 14)
        Me.LB_SOGLIAW_ALTA_OFF.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_SOGLIAW_ALTA_OFF.Name = "LB_SOGLIAW_ALTA_OFF"
        Me.LB_SOGLIAW_ALTA_OFF.Size = New System.Drawing.Size(48, 13)
        Me.LB_SOGLIAW_ALTA_OFF.TabIndex = 33
        Me.LB_SOGLIAW_ALTA_OFF.Text = "3400"
        Me.LB_SOGLIAW_ALTA_OFF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_STATO_W_BASSA
        '
        Me.LB_STATO_W_BASSA.BackColor = System.Drawing.Color.LightGray
        Me.LB_STATO_W_BASSA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_STATO_W_BASSA.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_STATO_W_BASSA.Location = New System.Drawing.Point(K_Addr_GSM_Anno, 45)
        Me.LB_STATO_W_BASSA.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_STATO_W_BASSA.Name = "LB_STATO_W_BASSA"
        Me.LB_STATO_W_BASSA.Size = New System.Drawing.Size(48, 13)
        Me.LB_STATO_W_BASSA.TabIndex = 32
        Me.LB_STATO_W_BASSA.Text = "BASSA"
        Me.LB_STATO_W_BASSA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_STATO_W_NORMALE
        '
        Me.LB_STATO_W_NORMALE.BackColor = System.Drawing.Color.LightGray
        Me.LB_STATO_W_NORMALE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_STATO_W_NORMALE.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_STATO_W_NORMALE.Location = New System.Drawing.Point(K_Addr_GSM_Anno, 30)
        Me.LB_STATO_W_NORMALE.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_STATO_W_NORMALE.Name = "LB_STATO_W_NORMALE"
        Me.LB_STATO_W_NORMALE.Size = New System.Drawing.Size(48, 13)
        Me.LB_STATO_W_NORMALE.TabIndex = 31
        Me.LB_STATO_W_NORMALE.Text = "NORMALE"
        Me.LB_STATO_W_NORMALE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_STATO_W_ALTA
        '
        Me.LB_STATO_W_ALTA.BackColor = System.Drawing.Color.LightGray
        Me.LB_STATO_W_ALTA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_STATO_W_ALTA.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_STATO_W_ALTA.Location = New System.Drawing.Point(K_Addr_GSM_Anno, 14)
        Me.LB_STATO_W_ALTA.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_STATO_W_ALTA.Name = "LB_STATO_W_ALTA"
        Me.LB_STATO_W_ALTA.Size = New System.Drawing.Size(48, 13)
        Me.LB_STATO_W_ALTA.TabIndex = 30
        Me.LB_STATO_W_ALTA.Text = "ALTA"
        Me.LB_STATO_W_ALTA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_SOGLIAW_BASSA_ON
        '
        Me.LB_SOGLIAW_BASSA_ON.BackColor = System.Drawing.Color.LightGray
        Me.LB_SOGLIAW_BASSA_ON.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_SOGLIAW_BASSA_ON.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_SOGLIAW_BASSA_ON.Location = New System.Drawing.Point(476, 45)
        Me.LB_SOGLIAW_BASSA_ON.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_SOGLIAW_BASSA_ON.Name = "LB_SOGLIAW_BASSA_ON"
        Me.LB_SOGLIAW_BASSA_ON.Size = New System.Drawing.Size(48, 13)
        Me.LB_SOGLIAW_BASSA_ON.TabIndex = 29
        Me.LB_SOGLIAW_BASSA_ON.Text = "<500"
        Me.LB_SOGLIAW_BASSA_ON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_SOGLIAW_BASSA_OFF
        '
        Me.LB_SOGLIAW_BASSA_OFF.BackColor = System.Drawing.Color.LightGray
        Me.LB_SOGLIAW_BASSA_OFF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_SOGLIAW_BASSA_OFF.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_SOGLIAW_BASSA_OFF.Location = New System.Drawing.Point(578, 45)
        Me.LB_SOGLIAW_BASSA_OFF.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_SOGLIAW_BASSA_OFF.Name = "LB_SOGLIAW_BASSA_OFF"
        Me.LB_SOGLIAW_BASSA_OFF.Size = New System.Drawing.Size(48, 13)
        Me.LB_SOGLIAW_BASSA_OFF.TabIndex = 28
        Me.LB_SOGLIAW_BASSA_OFF.Text = "550"
        Me.LB_SOGLIAW_BASSA_OFF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_SOGLIAW_ALTA_ON
        '
        Me.LB_SOGLIAW_ALTA_ON.BackColor = System.Drawing.Color.LightGray
        Me.LB_SOGLIAW_ALTA_ON.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_SOGLIAW_ALTA_ON.Font = New System.Drawing.Font("Courier New", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_SOGLIAW_ALTA_ON.Location = New System.Drawing.Point(578, 14)
        Me.LB_SOGLIAW_ALTA_ON.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_SOGLIAW_ALTA_ON.Name = "LB_SOGLIAW_ALTA_ON"
        Me.LB_SOGLIAW_ALTA_ON.Size = New System.Drawing.Size(48, 13)
        Me.LB_SOGLIAW_ALTA_ON.TabIndex = 27
        Me.LB_SOGLIAW_ALTA_ON.Text = ">3450"
        Me.LB_SOGLIAW_ALTA_ON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.MistyRose
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(405, 121)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 45)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "cos"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_FATTORE_DI_POTENZA
        '
        Me.LB_FATTORE_DI_POTENZA.BackColor = System.Drawing.Color.Linen
        Me.LB_FATTORE_DI_POTENZA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_FATTORE_DI_POTENZA.Font = New System.Drawing.Font("Courier New", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_FATTORE_DI_POTENZA.Location = New System.Drawing.Point(276, 121)
        Me.LB_FATTORE_DI_POTENZA.Name = "LB_FATTORE_DI_POTENZA"
        Me.LB_FATTORE_DI_POTENZA.Size = New System.Drawing.Size(123, 45)
        Me.LB_FATTORE_DI_POTENZA.TabIndex = 13
        Me.LB_FATTORE_DI_POTENZA.Text = "1.000"
        Me.LB_FATTORE_DI_POTENZA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_TITOLO_FATTORE_DI_POTENZA
        '
        Me.LB_TITOLO_FATTORE_DI_POTENZA.BackColor = System.Drawing.Color.MistyRose
        Me.LB_TITOLO_FATTORE_DI_POTENZA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_TITOLO_FATTORE_DI_POTENZA.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_TITOLO_FATTORE_DI_POTENZA.Location = New System.Drawing.Point(11, 121)
        Me.LB_TITOLO_FATTORE_DI_POTENZA.Name = "LB_TITOLO_FATTORE_DI_POTENZA"
        Me.LB_TITOLO_FATTORE_DI_POTENZA.Size = New System.Drawing.Size(K_Addr_Soglia_AltaQ_ON, 45)
        Me.LB_TITOLO_FATTORE_DI_POTENZA.TabIndex = 12
        Me.LB_TITOLO_FATTORE_DI_POTENZA.Text = "Fattore di Potenza"
        Me.LB_TITOLO_FATTORE_DI_POTENZA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.LightGreen
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(405, 67)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 45)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "var"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_POT_REATTIVA
        '
        Me.LB_POT_REATTIVA.BackColor = System.Drawing.Color.Linen
        Me.LB_POT_REATTIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_POT_REATTIVA.Font = New System.Drawing.Font("Courier New", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_POT_REATTIVA.Location = New System.Drawing.Point(185, 67)
        Me.LB_POT_REATTIVA.Name = "LB_POT_REATTIVA"
        Me.LB_POT_REATTIVA.Size = New System.Drawing.Size(214, 45)
        Me.LB_POT_REATTIVA.TabIndex = 10
        Me.LB_POT_REATTIVA.Text = "0"
        Me.LB_POT_REATTIVA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_TITOLO_POT_REATTIVA
        '
        Me.LB_TITOLO_POT_REATTIVA.BackColor = System.Drawing.Color.LightGreen
        Me.LB_TITOLO_POT_REATTIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_TITOLO_POT_REATTIVA.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_TITOLO_POT_REATTIVA.Location = New System.Drawing.Point(11, 67)
        Me.LB_TITOLO_POT_REATTIVA.Name = "LB_TITOLO_POT_REATTIVA"
        Me.LB_TITOLO_POT_REATTIVA.Size = New System.Drawing.Size(174, 45)
        Me.LB_TITOLO_POT_REATTIVA.TabIndex = 9
        Me.LB_TITOLO_POT_REATTIVA.Text = "Potenza REATTIVA"
        Me.LB_TITOLO_POT_REATTIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.LightCyan
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(405, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 45)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "W"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_POT_ATTIVA
        '
        Me.LB_POT_ATTIVA.BackColor = System.Drawing.Color.Linen
        Me.LB_POT_ATTIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_POT_ATTIVA.Font = New System.Drawing.Font("Courier New", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_POT_ATTIVA.Location = New System.Drawing.Point(185, 13)
        Me.LB_POT_ATTIVA.Name = "LB_POT_ATTIVA"
        Me.LB_POT_ATTIVA.Size = New System.Drawing.Size(214, 45)
        Me.LB_POT_ATTIVA.TabIndex = 7
        Me.LB_POT_ATTIVA.Text = "0"
        Me.LB_POT_ATTIVA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_TITOLO_POT_ATTIVA
        '
        Me.LB_TITOLO_POT_ATTIVA.BackColor = System.Drawing.Color.LightCyan
        Me.LB_TITOLO_POT_ATTIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_TITOLO_POT_ATTIVA.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_TITOLO_POT_ATTIVA.Location = New System.Drawing.Point(11, 13)
        Me.LB_TITOLO_POT_ATTIVA.Name = "LB_TITOLO_POT_ATTIVA"
        Me.LB_TITOLO_POT_ATTIVA.Size = New System.Drawing.Size(174, 45)
        Me.LB_TITOLO_POT_ATTIVA.TabIndex = 6
        Me.LB_TITOLO_POT_ATTIVA.Text = "Potenza ATTIVA"
        Me.LB_TITOLO_POT_ATTIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pannello_Energie
        '
        Me.Pannello_Energie.Controls.Add(Me.LB_LED_ENE_REATTIVA)
        Me.Pannello_Energie.Controls.Add(Me.LB_LED_ENE_ATTIVA)
        Me.Pannello_Energie.Controls.Add(Me.Label3)
        Me.Pannello_Energie.Controls.Add(Me.PB_LED_ENE_REATTIVA)
        Me.Pannello_Energie.Controls.Add(Me.LB_ENE_REATTIVA)
        Me.Pannello_Energie.Controls.Add(Me.Label5)
        Me.Pannello_Energie.Controls.Add(Me.Label2)
        Me.Pannello_Energie.Controls.Add(Me.PB_LED_ENE_ATTIVA)
        Me.Pannello_Energie.Controls.Add(Me.LB_ENE_ATTIVA)
        Me.Pannello_Energie.Controls.Add(Me.Label1)
        Me.Pannello_Energie.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pannello_Energie.Location = New System.Drawing.Point(0, 0)
        Me.Pannello_Energie.Name = "Pannello_Energie"
        Me.Pannello_Energie.Size = New System.Drawing.Size(639, 142)
        Me.Pannello_Energie.TabIndex = 10
        '
        'LB_LED_ENE_REATTIVA
        '
        Me.LB_LED_ENE_REATTIVA.BackColor = System.Drawing.Color.Red
        Me.LB_LED_ENE_REATTIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LED_ENE_REATTIVA.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LED_ENE_REATTIVA.Location = New System.Drawing.Point(K_Addr_T1_Reattiva, 86)
        Me.LB_LED_ENE_REATTIVA.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LED_ENE_REATTIVA.Name = "LB_LED_ENE_REATTIVA"
        Me.LB_LED_ENE_REATTIVA.Size = New System.Drawing.Size(25, 24)
        Me.LB_LED_ENE_REATTIVA.TabIndex = 19
        Me.LB_LED_ENE_REATTIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_LED_ENE_REATTIVA.Visible = False
        '
        'LB_LED_ENE_ATTIVA
        '
        Me.LB_LED_ENE_ATTIVA.BackColor = System.Drawing.Color.Red
        Me.LB_LED_ENE_ATTIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LED_ENE_ATTIVA.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LED_ENE_ATTIVA.Location = New System.Drawing.Point(K_Addr_T1_Reattiva, 30)
        Me.LB_LED_ENE_ATTIVA.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LED_ENE_ATTIVA.Name = "LB_LED_ENE_ATTIVA"
        Me.LB_LED_ENE_ATTIVA.Size = New System.Drawing.Size(25, 24)
        Me.LB_LED_ENE_ATTIVA.TabIndex = 18
        Me.LB_LED_ENE_ATTIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_LED_ENE_ATTIVA.Visible = False
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(458, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 45)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "kvarh"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PB_LED_ENE_REATTIVA
        '
        Me.PB_LED_ENE_REATTIVA.Location = New System.Drawing.Point(580, 76)
        Me.PB_LED_ENE_REATTIVA.Name = "PB_LED_ENE_REATTIVA"
        Me.PB_LED_ENE_REATTIVA.Size = New System.Drawing.Size(45, 45)
        Me.PB_LED_ENE_REATTIVA.TabIndex = 15
        Me.PB_LED_ENE_REATTIVA.TabStop = False
        '
        'LB_ENE_REATTIVA
        '
        Me.LB_ENE_REATTIVA.BackColor = System.Drawing.Color.PapayaWhip
        Me.LB_ENE_REATTIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_ENE_REATTIVA.Font = New System.Drawing.Font("Courier New", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_ENE_REATTIVA.Location = New System.Drawing.Point(238, 76)
        Me.LB_ENE_REATTIVA.Name = "LB_ENE_REATTIVA"
        Me.LB_ENE_REATTIVA.Size = New System.Drawing.Size(214, 45)
        Me.LB_ENE_REATTIVA.TabIndex = 14
        Me.LB_ENE_REATTIVA.Text = "0000000.00"
        Me.LB_ENE_REATTIVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(64, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(173, 45)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "ENERGIA REATTIVA"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(458, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 45)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "kWh"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PB_LED_ENE_ATTIVA
        '
        Me.PB_LED_ENE_ATTIVA.Location = New System.Drawing.Point(580, 20)
        Me.PB_LED_ENE_ATTIVA.Name = "PB_LED_ENE_ATTIVA"
        Me.PB_LED_ENE_ATTIVA.Size = New System.Drawing.Size(45, 45)
        Me.PB_LED_ENE_ATTIVA.TabIndex = 11
        Me.PB_LED_ENE_ATTIVA.TabStop = False
        '
        'LB_ENE_ATTIVA
        '
        Me.LB_ENE_ATTIVA.BackColor = System.Drawing.Color.PapayaWhip
        Me.LB_ENE_ATTIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_ENE_ATTIVA.Font = New System.Drawing.Font("Courier New", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_ENE_ATTIVA.Location = New System.Drawing.Point(238, 20)
        Me.LB_ENE_ATTIVA.Name = "LB_ENE_ATTIVA"
        Me.LB_ENE_ATTIVA.Size = New System.Drawing.Size(214, 45)
        Me.LB_ENE_ATTIVA.TabIndex = 10
        Me.LB_ENE_ATTIVA.Text = "0000000.00"
        Me.LB_ENE_ATTIVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(64, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(173, 45)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "ENERGIA ATTIVA"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pannello_GSM
        '
        Me.Pannello_GSM.Controls.Add(Me.LB_LED_VERDE_GSM)
        Me.Pannello_GSM.Controls.Add(Me.LB_LED_GIALLO_GSM)
        Me.Pannello_GSM.Controls.Add(Me.LB_LED_ROSSO_GSM)
        Me.Pannello_GSM.Controls.Add(Me.LB_QUALITA_SEGNALE_GSM)
        Me.Pannello_GSM.Controls.Add(Me.Label44)
        Me.Pannello_GSM.Controls.Add(Me.LB_ORA_GSM)
        Me.Pannello_GSM.Controls.Add(Me.LB_DATA_GSM)
        Me.Pannello_GSM.Controls.Add(Me.Label26)
        Me.Pannello_GSM.Controls.Add(Me.LB_LIVELLO_SEGNALE_GSM)
        Me.Pannello_GSM.Controls.Add(Me.Label24)
        Me.Pannello_GSM.Controls.Add(Me.LB_STATO_GSM)
        Me.Pannello_GSM.Controls.Add(Me.Label22)
        Me.Pannello_GSM.Controls.Add(Me.Label20)
        Me.Pannello_GSM.Location = New System.Drawing.Point(0, K_Addr_GSM_Giorno)
        Me.Pannello_GSM.Name = "Pannello_GSM"
        Me.Pannello_GSM.Size = New System.Drawing.Size(639, 59)
        Me.Pannello_GSM.TabIndex = 13
        '
        'LB_LED_VERDE_GSM
        '
        Me.LB_LED_VERDE_GSM.BackColor = System.Drawing.Color.DarkGreen
        Me.LB_LED_VERDE_GSM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LED_VERDE_GSM.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LED_VERDE_GSM.Location = New System.Drawing.Point(359, 5)
        Me.LB_LED_VERDE_GSM.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LED_VERDE_GSM.Name = "LB_LED_VERDE_GSM"
        Me.LB_LED_VERDE_GSM.Size = New System.Drawing.Size(24, 24)
        Me.LB_LED_VERDE_GSM.TabIndex = 38
        Me.LB_LED_VERDE_GSM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_LED_GIALLO_GSM
        '
        Me.LB_LED_GIALLO_GSM.BackColor = System.Drawing.Color.Olive
        Me.LB_LED_GIALLO_GSM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LED_GIALLO_GSM.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LED_GIALLO_GSM.Location = New System.Drawing.Point(335, 5)
        Me.LB_LED_GIALLO_GSM.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LED_GIALLO_GSM.Name = "LB_LED_GIALLO_GSM"
        Me.LB_LED_GIALLO_GSM.Size = New System.Drawing.Size(24, 24)
        Me.LB_LED_GIALLO_GSM.TabIndex = 37
        Me.LB_LED_GIALLO_GSM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_LED_ROSSO_GSM
        '
        Me.LB_LED_ROSSO_GSM.BackColor = System.Drawing.Color.DarkRed
        Me.LB_LED_ROSSO_GSM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LED_ROSSO_GSM.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LED_ROSSO_GSM.Location = New System.Drawing.Point(311, 5)
        Me.LB_LED_ROSSO_GSM.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LED_ROSSO_GSM.Name = "LB_LED_ROSSO_GSM"
        Me.LB_LED_ROSSO_GSM.Size = New System.Drawing.Size(24, 24)
        Me.LB_LED_ROSSO_GSM.TabIndex = 36
        Me.LB_LED_ROSSO_GSM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_QUALITA_SEGNALE_GSM
        '
        Me.LB_QUALITA_SEGNALE_GSM.BackColor = System.Drawing.Color.White
        Me.LB_QUALITA_SEGNALE_GSM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_QUALITA_SEGNALE_GSM.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_QUALITA_SEGNALE_GSM.Location = New System.Drawing.Point(K_Addr_Soglia_BassoPF_ON, 29)
        Me.LB_QUALITA_SEGNALE_GSM.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_QUALITA_SEGNALE_GSM.Name = "LB_QUALITA_SEGNALE_GSM"
        Me.LB_QUALITA_SEGNALE_GSM.Size = New System.Drawing.Size(32, 24)
        Me.LB_QUALITA_SEGNALE_GSM.TabIndex = 35
        Me.LB_QUALITA_SEGNALE_GSM.Text = "0"
        Me.LB_QUALITA_SEGNALE_GSM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label44.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(171, 29)
        Me.Label44.Margin = New System.Windows.Forms.Padding(0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(102, 24)
        Me.Label44.TabIndex = 34
        Me.Label44.Text = "Errori:"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_ORA_GSM
        '
        Me.LB_ORA_GSM.BackColor = System.Drawing.Color.White
        Me.LB_ORA_GSM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_ORA_GSM.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_ORA_GSM.Location = New System.Drawing.Point(520, 29)
        Me.LB_ORA_GSM.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_ORA_GSM.Name = "LB_ORA_GSM"
        Me.LB_ORA_GSM.Size = New System.Drawing.Size(111, 24)
        Me.LB_ORA_GSM.TabIndex = 33
        Me.LB_ORA_GSM.Text = "12:00,00"
        Me.LB_ORA_GSM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_DATA_GSM
        '
        Me.LB_DATA_GSM.BackColor = System.Drawing.Color.White
        Me.LB_DATA_GSM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_DATA_GSM.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_DATA_GSM.Location = New System.Drawing.Point(520, 5)
        Me.LB_DATA_GSM.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_DATA_GSM.Name = "LB_DATA_GSM"
        Me.LB_DATA_GSM.Size = New System.Drawing.Size(111, 24)
        Me.LB_DATA_GSM.TabIndex = 32
        Me.LB_DATA_GSM.Text = "31.12.2015"
        Me.LB_DATA_GSM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(430, 5)
        Me.Label26.Margin = New System.Windows.Forms.Padding(0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(90, 48)
        Me.Label26.TabIndex = 31
        Me.Label26.Text = "Data GSM Modem:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_LIVELLO_SEGNALE_GSM
        '
        Me.LB_LIVELLO_SEGNALE_GSM.BackColor = System.Drawing.Color.White
        Me.LB_LIVELLO_SEGNALE_GSM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LIVELLO_SEGNALE_GSM.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LIVELLO_SEGNALE_GSM.Location = New System.Drawing.Point(K_Addr_Soglia_BassoPF_ON, 5)
        Me.LB_LIVELLO_SEGNALE_GSM.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LIVELLO_SEGNALE_GSM.Name = "LB_LIVELLO_SEGNALE_GSM"
        Me.LB_LIVELLO_SEGNALE_GSM.Size = New System.Drawing.Size(32, 24)
        Me.LB_LIVELLO_SEGNALE_GSM.TabIndex = 30
        Me.LB_LIVELLO_SEGNALE_GSM.Text = "0"
        Me.LB_LIVELLO_SEGNALE_GSM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(171, 5)
        Me.Label24.Margin = New System.Windows.Forms.Padding(0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(102, 24)
        Me.Label24.TabIndex = 29
        Me.Label24.Text = "Segnale:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_STATO_GSM
        '
        Me.LB_STATO_GSM.BackColor = System.Drawing.Color.GreenYellow
        Me.LB_STATO_GSM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_STATO_GSM.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_STATO_GSM.Location = New System.Drawing.Point(112, 29)
        Me.LB_STATO_GSM.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_STATO_GSM.Name = "LB_STATO_GSM"
        Me.LB_STATO_GSM.Size = New System.Drawing.Size(46, 24)
        Me.LB_STATO_GSM.TabIndex = 28
        Me.LB_STATO_GSM.Text = "OK"
        Me.LB_STATO_GSM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(13, 29)
        Me.Label22.Margin = New System.Windows.Forms.Padding(0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(102, 24)
        Me.Label22.TabIndex = 27
        Me.Label22.Text = "STATO:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Yellow
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(13, 5)
        Me.Label20.Margin = New System.Windows.Forms.Padding(0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(145, 24)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = "GSM"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.LB_BOOTVERSION)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.LB_SERIAL_NUMBER)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.LB_FW_VERSION)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(0, 594)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(639, 35)
        Me.Panel1.TabIndex = 14
        '
        'LB_BOOTVERSION
        '
        Me.LB_BOOTVERSION.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_BOOTVERSION.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_BOOTVERSION.Location = New System.Drawing.Point(318, 3)
        Me.LB_BOOTVERSION.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_BOOTVERSION.Name = "LB_BOOTVERSION"
        Me.LB_BOOTVERSION.Size = New System.Drawing.Size(99, 24)
        Me.LB_BOOTVERSION.TabIndex = 45
        Me.LB_BOOTVERSION.Text = "02.02"
        Me.LB_BOOTVERSION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(265, 3)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 24)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = "Boot:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_SERIAL_NUMBER
        '
        Me.LB_SERIAL_NUMBER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_SERIAL_NUMBER.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_SERIAL_NUMBER.Location = New System.Drawing.Point(K_Addr_MeseAnno, 3)
        Me.LB_SERIAL_NUMBER.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_SERIAL_NUMBER.Name = "LB_SERIAL_NUMBER"
        Me.LB_SERIAL_NUMBER.Size = New System.Drawing.Size(111, 24)
        Me.LB_SERIAL_NUMBER.TabIndex = 43
        Me.LB_SERIAL_NUMBER.Text = "00000000000"
        Me.LB_SERIAL_NUMBER.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(470, 3)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 24)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "S/N:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_FW_VERSION
        '
        Me.LB_FW_VERSION.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_FW_VERSION.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_FW_VERSION.Location = New System.Drawing.Point(55, 3)
        Me.LB_FW_VERSION.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_FW_VERSION.Name = "LB_FW_VERSION"
        Me.LB_FW_VERSION.Size = New System.Drawing.Size(167, 24)
        Me.LB_FW_VERSION.TabIndex = 41
        Me.LB_FW_VERSION.Text = "01-01-00_22.09.2015"
        Me.LB_FW_VERSION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(14, 3)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 24)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "FW:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pannello_3_Rele
        '
        Me.Pannello_3_Rele.ColumnCount = 3
        Me.Pannello_3_Rele.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.Pannello_3_Rele.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.Pannello_3_Rele.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.Pannello_3_Rele.Controls.Add(Me.Panel_Rele3, 0, 0)
        Me.Pannello_3_Rele.Controls.Add(Me.Panel_Rele2, 0, 0)
        Me.Pannello_3_Rele.Controls.Add(Me.Panel_Rele1, 0, 0)
        Me.Pannello_3_Rele.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pannello_3_Rele.Location = New System.Drawing.Point(0, 325)
        Me.Pannello_3_Rele.Name = "Pannello_3_Rele"
        Me.Pannello_3_Rele.RowCount = 1
        Me.Pannello_3_Rele.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Pannello_3_Rele.Size = New System.Drawing.Size(639, 150)
        Me.Pannello_3_Rele.TabIndex = 15
        '
        'Panel_Rele3
        '
        Me.Panel_Rele3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_Rele3.Controls.Add(Me.LB_VAL_SOGLIAOFF_RELE3)
        Me.Panel_Rele3.Controls.Add(Me.LB_VAL_SOGLIAON_RELE3)
        Me.Panel_Rele3.Controls.Add(Me.LB_FUNZIONE_RELE3)
        Me.Panel_Rele3.Controls.Add(Me.Label39)
        Me.Panel_Rele3.Controls.Add(Me.Label40)
        Me.Panel_Rele3.Controls.Add(Me.Label41)
        Me.Panel_Rele3.Controls.Add(Me.LB_LED_STATO_RELE3)
        Me.Panel_Rele3.Controls.Add(Me.Label43)
        Me.Panel_Rele3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Rele3.Location = New System.Drawing.Point(429, 3)
        Me.Panel_Rele3.Name = "Panel_Rele3"
        Me.Panel_Rele3.Size = New System.Drawing.Size(207, 144)
        Me.Panel_Rele3.TabIndex = 32
        '
        'LB_VAL_SOGLIAOFF_RELE3
        '
        Me.LB_VAL_SOGLIAOFF_RELE3.BackColor = System.Drawing.Color.White
        Me.LB_VAL_SOGLIAOFF_RELE3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_VAL_SOGLIAOFF_RELE3.Font = New System.Drawing.Font("Arial Black", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_VAL_SOGLIAOFF_RELE3.Location = New System.Drawing.Point(109, 114)
        Me.LB_VAL_SOGLIAOFF_RELE3.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_VAL_SOGLIAOFF_RELE3.Name = "LB_VAL_SOGLIAOFF_RELE3"
        Me.LB_VAL_SOGLIAOFF_RELE3.Size = New System.Drawing.Size(95, 24)
        Me.LB_VAL_SOGLIAOFF_RELE3.TabIndex = 27
        Me.LB_VAL_SOGLIAOFF_RELE3.Text = ">=0.960"
        Me.LB_VAL_SOGLIAOFF_RELE3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_VAL_SOGLIAON_RELE3
        '
        Me.LB_VAL_SOGLIAON_RELE3.BackColor = System.Drawing.Color.White
        Me.LB_VAL_SOGLIAON_RELE3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_VAL_SOGLIAON_RELE3.Font = New System.Drawing.Font("Arial Black", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_VAL_SOGLIAON_RELE3.Location = New System.Drawing.Point(109, 81)
        Me.LB_VAL_SOGLIAON_RELE3.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_VAL_SOGLIAON_RELE3.Name = "LB_VAL_SOGLIAON_RELE3"
        Me.LB_VAL_SOGLIAON_RELE3.Size = New System.Drawing.Size(95, 24)
        Me.LB_VAL_SOGLIAON_RELE3.TabIndex = 26
        Me.LB_VAL_SOGLIAON_RELE3.Text = "<0.950"
        Me.LB_VAL_SOGLIAON_RELE3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_FUNZIONE_RELE3
        '
        Me.LB_FUNZIONE_RELE3.BackColor = System.Drawing.Color.MistyRose
        Me.LB_FUNZIONE_RELE3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_FUNZIONE_RELE3.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_FUNZIONE_RELE3.Location = New System.Drawing.Point(109, 47)
        Me.LB_FUNZIONE_RELE3.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_FUNZIONE_RELE3.Name = "LB_FUNZIONE_RELE3"
        Me.LB_FUNZIONE_RELE3.Size = New System.Drawing.Size(95, 24)
        Me.LB_FUNZIONE_RELE3.TabIndex = 25
        Me.LB_FUNZIONE_RELE3.Text = "FattPot-"
        Me.LB_FUNZIONE_RELE3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label39
        '
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(8, 114)
        Me.Label39.Margin = New System.Windows.Forms.Padding(0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(102, 24)
        Me.Label39.TabIndex = 24
        Me.Label39.Text = "Val OFF:"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(8, 81)
        Me.Label40.Margin = New System.Windows.Forms.Padding(0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(102, 24)
        Me.Label40.TabIndex = 23
        Me.Label40.Text = "Val ON:"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label41.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(8, 47)
        Me.Label41.Margin = New System.Windows.Forms.Padding(0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(102, 24)
        Me.Label41.TabIndex = 22
        Me.Label41.Text = "Soglia:"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_LED_STATO_RELE3
        '
        Me.LB_LED_STATO_RELE3.BackColor = System.Drawing.Color.DarkRed
        Me.LB_LED_STATO_RELE3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LED_STATO_RELE3.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LED_STATO_RELE3.Location = New System.Drawing.Point(85, 13)
        Me.LB_LED_STATO_RELE3.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LED_STATO_RELE3.Name = "LB_LED_STATO_RELE3"
        Me.LB_LED_STATO_RELE3.Size = New System.Drawing.Size(25, 24)
        Me.LB_LED_STATO_RELE3.TabIndex = 17
        Me.LB_LED_STATO_RELE3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label43.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(9, 13)
        Me.Label43.Margin = New System.Windows.Forms.Padding(0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(77, 24)
        Me.Label43.TabIndex = 16
        Me.Label43.Text = "Relè 3"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel_Rele2
        '
        Me.Panel_Rele2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_Rele2.Controls.Add(Me.LB_VAL_SOGLIAOFF_RELE2)
        Me.Panel_Rele2.Controls.Add(Me.LB_VAL_SOGLIAON_RELE2)
        Me.Panel_Rele2.Controls.Add(Me.LB_FUNZIONE_RELE2)
        Me.Panel_Rele2.Controls.Add(Me.Label31)
        Me.Panel_Rele2.Controls.Add(Me.Label32)
        Me.Panel_Rele2.Controls.Add(Me.Label33)
        Me.Panel_Rele2.Controls.Add(Me.LB_LED_STATO_RELE2)
        Me.Panel_Rele2.Controls.Add(Me.Label35)
        Me.Panel_Rele2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Rele2.Location = New System.Drawing.Point(216, 3)
        Me.Panel_Rele2.Name = "Panel_Rele2"
        Me.Panel_Rele2.Size = New System.Drawing.Size(207, 144)
        Me.Panel_Rele2.TabIndex = 31
        '
        'LB_VAL_SOGLIAOFF_RELE2
        '
        Me.LB_VAL_SOGLIAOFF_RELE2.BackColor = System.Drawing.Color.White
        Me.LB_VAL_SOGLIAOFF_RELE2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_VAL_SOGLIAOFF_RELE2.Font = New System.Drawing.Font("Arial Black", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_VAL_SOGLIAOFF_RELE2.Location = New System.Drawing.Point(108, 114)
        Me.LB_VAL_SOGLIAOFF_RELE2.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_VAL_SOGLIAOFF_RELE2.Name = "LB_VAL_SOGLIAOFF_RELE2"
        Me.LB_VAL_SOGLIAOFF_RELE2.Size = New System.Drawing.Size(95, 24)
        Me.LB_VAL_SOGLIAOFF_RELE2.TabIndex = 27
        Me.LB_VAL_SOGLIAOFF_RELE2.Text = "<=60000"
        Me.LB_VAL_SOGLIAOFF_RELE2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_VAL_SOGLIAON_RELE2
        '
        Me.LB_VAL_SOGLIAON_RELE2.BackColor = System.Drawing.Color.White
        Me.LB_VAL_SOGLIAON_RELE2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_VAL_SOGLIAON_RELE2.Font = New System.Drawing.Font("Arial Black", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_VAL_SOGLIAON_RELE2.Location = New System.Drawing.Point(108, 81)
        Me.LB_VAL_SOGLIAON_RELE2.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_VAL_SOGLIAON_RELE2.Name = "LB_VAL_SOGLIAON_RELE2"
        Me.LB_VAL_SOGLIAON_RELE2.Size = New System.Drawing.Size(95, 24)
        Me.LB_VAL_SOGLIAON_RELE2.TabIndex = 26
        Me.LB_VAL_SOGLIAON_RELE2.Text = ">65000"
        Me.LB_VAL_SOGLIAON_RELE2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_FUNZIONE_RELE2
        '
        Me.LB_FUNZIONE_RELE2.BackColor = System.Drawing.Color.LightGreen
        Me.LB_FUNZIONE_RELE2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_FUNZIONE_RELE2.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_FUNZIONE_RELE2.Location = New System.Drawing.Point(108, 47)
        Me.LB_FUNZIONE_RELE2.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_FUNZIONE_RELE2.Name = "LB_FUNZIONE_RELE2"
        Me.LB_FUNZIONE_RELE2.Size = New System.Drawing.Size(95, 24)
        Me.LB_FUNZIONE_RELE2.TabIndex = 25
        Me.LB_FUNZIONE_RELE2.Text = "Pot REA"
        Me.LB_FUNZIONE_RELE2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(7, 114)
        Me.Label31.Margin = New System.Windows.Forms.Padding(0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(102, 24)
        Me.Label31.TabIndex = 24
        Me.Label31.Text = "Val OFF:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(7, 81)
        Me.Label32.Margin = New System.Windows.Forms.Padding(0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(102, 24)
        Me.Label32.TabIndex = 23
        Me.Label32.Text = "Val ON:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(7, 47)
        Me.Label33.Margin = New System.Windows.Forms.Padding(0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(102, 24)
        Me.Label33.TabIndex = 22
        Me.Label33.Text = "Soglia:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_LED_STATO_RELE2
        '
        Me.LB_LED_STATO_RELE2.BackColor = System.Drawing.Color.DarkRed
        Me.LB_LED_STATO_RELE2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LED_STATO_RELE2.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LED_STATO_RELE2.Location = New System.Drawing.Point(84, 13)
        Me.LB_LED_STATO_RELE2.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LED_STATO_RELE2.Name = "LB_LED_STATO_RELE2"
        Me.LB_LED_STATO_RELE2.Size = New System.Drawing.Size(25, 24)
        Me.LB_LED_STATO_RELE2.TabIndex = 17
        Me.LB_LED_STATO_RELE2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label35.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(9, 13)
        Me.Label35.Margin = New System.Windows.Forms.Padding(0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(77, 24)
        Me.Label35.TabIndex = 16
        Me.Label35.Text = "Relè 2"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel_Rele1
        '
        Me.Panel_Rele1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_Rele1.Controls.Add(Me.LB_VAL_SOGLIAOFF_RELE1)
        Me.Panel_Rele1.Controls.Add(Me.LB_VAL_SOGLIAON_RELE1)
        Me.Panel_Rele1.Controls.Add(Me.LB_FUNZIONE_RELE1)
        Me.Panel_Rele1.Controls.Add(Me.Label19)
        Me.Panel_Rele1.Controls.Add(Me.Label18)
        Me.Panel_Rele1.Controls.Add(Me.Label17)
        Me.Panel_Rele1.Controls.Add(Me.LB_LED_STATO_RELE1)
        Me.Panel_Rele1.Controls.Add(Me.Label9)
        Me.Panel_Rele1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Rele1.Location = New System.Drawing.Point(3, 3)
        Me.Panel_Rele1.Name = "Panel_Rele1"
        Me.Panel_Rele1.Size = New System.Drawing.Size(207, 144)
        Me.Panel_Rele1.TabIndex = 30
        '
        'LB_VAL_SOGLIAOFF_RELE1
        '
        Me.LB_VAL_SOGLIAOFF_RELE1.BackColor = System.Drawing.Color.White
        Me.LB_VAL_SOGLIAOFF_RELE1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_VAL_SOGLIAOFF_RELE1.Font = New System.Drawing.Font("Arial Black", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_VAL_SOGLIAOFF_RELE1.Location = New System.Drawing.Point(109, 114)
        Me.LB_VAL_SOGLIAOFF_RELE1.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_VAL_SOGLIAOFF_RELE1.Name = "LB_VAL_SOGLIAOFF_RELE1"
        Me.LB_VAL_SOGLIAOFF_RELE1.Size = New System.Drawing.Size(94, 24)
        Me.LB_VAL_SOGLIAOFF_RELE1.TabIndex = 27
        Me.LB_VAL_SOGLIAOFF_RELE1.Text = "<60000 - >63000"
        Me.LB_VAL_SOGLIAOFF_RELE1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_VAL_SOGLIAON_RELE1
        '
        Me.LB_VAL_SOGLIAON_RELE1.BackColor = System.Drawing.Color.White
        Me.LB_VAL_SOGLIAON_RELE1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_VAL_SOGLIAON_RELE1.Font = New System.Drawing.Font("Arial Black", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_VAL_SOGLIAON_RELE1.Location = New System.Drawing.Point(109, 81)
        Me.LB_VAL_SOGLIAON_RELE1.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_VAL_SOGLIAON_RELE1.Name = "LB_VAL_SOGLIAON_RELE1"
        Me.LB_VAL_SOGLIAON_RELE1.Size = New System.Drawing.Size(94, 24)
        Me.LB_VAL_SOGLIAON_RELE1.TabIndex = 26
        Me.LB_VAL_SOGLIAON_RELE1.Text = "61000 - 62000"
        Me.LB_VAL_SOGLIAON_RELE1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_FUNZIONE_RELE1
        '
        Me.LB_FUNZIONE_RELE1.BackColor = System.Drawing.Color.LightCyan
        Me.LB_FUNZIONE_RELE1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_FUNZIONE_RELE1.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_FUNZIONE_RELE1.Location = New System.Drawing.Point(109, 47)
        Me.LB_FUNZIONE_RELE1.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_FUNZIONE_RELE1.Name = "LB_FUNZIONE_RELE1"
        Me.LB_FUNZIONE_RELE1.Size = New System.Drawing.Size(94, 24)
        Me.LB_FUNZIONE_RELE1.TabIndex = 25
        Me.LB_FUNZIONE_RELE1.Text = "Pot ATTn"
        Me.LB_FUNZIONE_RELE1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(8, 114)
        Me.Label19.Margin = New System.Windows.Forms.Padding(0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(102, 24)
        Me.Label19.TabIndex = 24
        Me.Label19.Text = "Val OFF:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(8, 81)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(102, 24)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "Val ON:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(8, 47)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(102, 24)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Soglia:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_LED_STATO_RELE1
        '
        Me.LB_LED_STATO_RELE1.BackColor = System.Drawing.Color.DarkRed
        Me.LB_LED_STATO_RELE1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LED_STATO_RELE1.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LED_STATO_RELE1.Location = New System.Drawing.Point(85, 13)
        Me.LB_LED_STATO_RELE1.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LED_STATO_RELE1.Name = "LB_LED_STATO_RELE1"
        Me.LB_LED_STATO_RELE1.Size = New System.Drawing.Size(25, 24)
        Me.LB_LED_STATO_RELE1.TabIndex = 17
        Me.LB_LED_STATO_RELE1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(8, 13)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 24)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Relè 1"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel_Ingresso_Tensione, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel_Ingresso_Corrente, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 479)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(631, 41)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'Panel_Ingresso_Tensione
        '
        Me.Panel_Ingresso_Tensione.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_Ingresso_Tensione.Controls.Add(Me.LB_LED_STATO_IN_TENS)
        Me.Panel_Ingresso_Tensione.Controls.Add(Me.Label15)
        Me.Panel_Ingresso_Tensione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Ingresso_Tensione.Location = New System.Drawing.Point(318, 3)
        Me.Panel_Ingresso_Tensione.Name = "Panel_Ingresso_Tensione"
        Me.Panel_Ingresso_Tensione.Size = New System.Drawing.Size(310, 35)
        Me.Panel_Ingresso_Tensione.TabIndex = 1
        '
        'LB_LED_STATO_IN_TENS
        '
        Me.LB_LED_STATO_IN_TENS.BackColor = System.Drawing.Color.DarkRed
        Me.LB_LED_STATO_IN_TENS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LED_STATO_IN_TENS.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LED_STATO_IN_TENS.Location = New System.Drawing.Point(2, 4)
        Me.LB_LED_STATO_IN_TENS.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LED_STATO_IN_TENS.Name = "LB_LED_STATO_IN_TENS"
        Me.LB_LED_STATO_IN_TENS.Size = New System.Drawing.Size(25, 24)
        Me.LB_LED_STATO_IN_TENS.TabIndex = 29
        Me.LB_LED_STATO_IN_TENS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(27, 4)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(186, 24)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "Ingresso Tensione"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel_Ingresso_Corrente
        '
        Me.Panel_Ingresso_Corrente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_Ingresso_Corrente.Controls.Add(Me.LB_LED_STATO_IN_CORR)
        Me.Panel_Ingresso_Corrente.Controls.Add(Me.Label12)
        Me.Panel_Ingresso_Corrente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Ingresso_Corrente.Location = New System.Drawing.Point(3, 3)
        Me.Panel_Ingresso_Corrente.Name = "Panel_Ingresso_Corrente"
        Me.Panel_Ingresso_Corrente.Size = New System.Drawing.Size(309, 35)
        Me.Panel_Ingresso_Corrente.TabIndex = 0
        '
        'LB_LED_STATO_IN_CORR
        '
        Me.LB_LED_STATO_IN_CORR.BackColor = System.Drawing.Color.DarkRed
        Me.LB_LED_STATO_IN_CORR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LB_LED_STATO_IN_CORR.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LED_STATO_IN_CORR.Location = New System.Drawing.Point(4, 4)
        Me.LB_LED_STATO_IN_CORR.Margin = New System.Windows.Forms.Padding(0)
        Me.LB_LED_STATO_IN_CORR.Name = "LB_LED_STATO_IN_CORR"
        Me.LB_LED_STATO_IN_CORR.Size = New System.Drawing.Size(25, 24)
        Me.LB_LED_STATO_IN_CORR.TabIndex = 29
        Me.LB_LED_STATO_IN_CORR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(29, 4)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(186, 24)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "Ingresso Corrente"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Form_BY11250
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(639, 629)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Pannello_GSM)
        Me.Controls.Add(Me.Pannello_3_Rele)
        Me.Controls.Add(Me.Pannello_Pot_e_PF)
        Me.Controls.Add(Me.Pannello_Energie)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_BY11250"
        Me.Text = "Form_BY11250"
        Me.Pannello_Pot_e_PF.ResumeLayout(False)
        Me.Pannello_Energie.ResumeLayout(False)
        CType(Me.PB_LED_ENE_REATTIVA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_LED_ENE_ATTIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pannello_GSM.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Pannello_3_Rele.ResumeLayout(False)
        Me.Panel_Rele3.ResumeLayout(False)
        Me.Panel_Rele2.ResumeLayout(False)
        Me.Panel_Rele1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel_Ingresso_Tensione.ResumeLayout(False)
        Me.Panel_Ingresso_Corrente.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
