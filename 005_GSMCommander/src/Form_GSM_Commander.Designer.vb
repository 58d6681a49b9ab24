<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_GSM_Commander
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label_SelPhoneBook_WTipi = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label_SelPhoneBook_WLunTesto = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label_SelPhoneBook_WLunNumero = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label_SelPhoneBook_WRange = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.RichTextBox_ReadPhoneBook = New System.Windows.Forms.RichTextBox()
        Me.Button_ReadCurrentPhoneBook = New System.Windows.Forms.Button()
        Me.Label_SelPhoneBook_Total = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label_SelPhoneBook_Used = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label_CurrentSelPhoneBook = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button_SelPhoneBook = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button_FactoryConfig = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button_Query_PIN_Status = New System.Windows.Forms.Button()
        Me.Button_PIN_Change = New System.Windows.Forms.Button()
        Me.Button_PIN_OnOff = New System.Windows.Forms.Button()
        Me.Label_PinStatus = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label_RegistrationStatus = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label_NomeOperatore = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProgressBar_Quality = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar_Level = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FullPanel = New System.Windows.Forms.Panel()
        Me.MainPanel.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.FullPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.Panel5)
        Me.MainPanel.Controls.Add(Me.Panel4)
        Me.MainPanel.Controls.Add(Me.Panel2)
        Me.MainPanel.Controls.Add(Me.Panel1)
        Me.MainPanel.Controls.Add(Me.Panel3)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(1125, 436)
        Me.MainPanel.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.Label17)
        Me.Panel5.Controls.Add(Me.Label18)
        Me.Panel5.Controls.Add(Me.Button3)
        Me.Panel5.Controls.Add(Me.Label16)
        Me.Panel5.Controls.Add(Me.RichTextBox1)
        Me.Panel5.Controls.Add(Me.Button1)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.Label13)
        Me.Panel5.Controls.Add(Me.Button2)
        Me.Panel5.Location = New System.Drawing.Point(752, 12)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(364, 417)
        Me.Panel5.TabIndex = 4
        Me.Panel5.Visible = False
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(282, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 23)
        Me.Label17.TabIndex = 21
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(44, 64)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(225, 23)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "Selected SMS Memory Storage is:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(3, 34)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(354, 27)
        Me.Button3.TabIndex = 19
        Me.Button3.Text = "Select SMS Memory Storage"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(3, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(354, 31)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "SMS Management"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(2, 261)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(354, 149)
        Me.RichTextBox1.TabIndex = 16
        Me.RichTextBox1.Text = ""
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 181)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(354, 27)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "Read All Current PhoneBook"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(282, 110)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(74, 23)
        Me.Label12.TabIndex = 10
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 110)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(266, 23)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "SMS Message Format (forced):"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(3, 148)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(354, 27)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Select PhoneBook Memory Storage"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.Label_SelPhoneBook_WTipi)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.Label_SelPhoneBook_WLunTesto)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.Label_SelPhoneBook_WLunNumero)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.Label_SelPhoneBook_WRange)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.RichTextBox_ReadPhoneBook)
        Me.Panel4.Controls.Add(Me.Button_ReadCurrentPhoneBook)
        Me.Panel4.Controls.Add(Me.Label_SelPhoneBook_Total)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.Label_SelPhoneBook_Used)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.Label_CurrentSelPhoneBook)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.Button_SelPhoneBook)
        Me.Panel4.Location = New System.Drawing.Point(382, 12)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(364, 419)
        Me.Panel4.TabIndex = 3
        '
        'Label_SelPhoneBook_WTipi
        '
        Me.Label_SelPhoneBook_WTipi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_SelPhoneBook_WTipi.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_SelPhoneBook_WTipi.Location = New System.Drawing.Point(177, 202)
        Me.Label_SelPhoneBook_WTipi.Name = "Label_SelPhoneBook_WTipi"
        Me.Label_SelPhoneBook_WTipi.Size = New System.Drawing.Size(180, 23)
        Me.Label_SelPhoneBook_WTipi.TabIndex = 25
        Me.Label_SelPhoneBook_WTipi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(11, 202)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(174, 23)
        Me.Label15.TabIndex = 24
        Me.Label15.Text = "Supported Number Types:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_SelPhoneBook_WLunTesto
        '
        Me.Label_SelPhoneBook_WLunTesto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_SelPhoneBook_WLunTesto.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_SelPhoneBook_WLunTesto.Location = New System.Drawing.Point(283, 179)
        Me.Label_SelPhoneBook_WLunTesto.Name = "Label_SelPhoneBook_WLunTesto"
        Me.Label_SelPhoneBook_WLunTesto.Size = New System.Drawing.Size(74, 23)
        Me.Label_SelPhoneBook_WLunTesto.TabIndex = 23
        Me.Label_SelPhoneBook_WLunTesto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(155, 181)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(122, 23)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Max Text Lenght:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_SelPhoneBook_WLunNumero
        '
        Me.Label_SelPhoneBook_WLunNumero.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_SelPhoneBook_WLunNumero.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_SelPhoneBook_WLunNumero.Location = New System.Drawing.Point(283, 156)
        Me.Label_SelPhoneBook_WLunNumero.Name = "Label_SelPhoneBook_WLunNumero"
        Me.Label_SelPhoneBook_WLunNumero.Size = New System.Drawing.Size(74, 23)
        Me.Label_SelPhoneBook_WLunNumero.TabIndex = 21
        Me.Label_SelPhoneBook_WLunNumero.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(145, 158)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(140, 23)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Max Number Lenght:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_SelPhoneBook_WRange
        '
        Me.Label_SelPhoneBook_WRange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_SelPhoneBook_WRange.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_SelPhoneBook_WRange.Location = New System.Drawing.Point(283, 133)
        Me.Label_SelPhoneBook_WRange.Name = "Label_SelPhoneBook_WRange"
        Me.Label_SelPhoneBook_WRange.Size = New System.Drawing.Size(74, 23)
        Me.Label_SelPhoneBook_WRange.TabIndex = 19
        Me.Label_SelPhoneBook_WRange.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(177, 133)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 23)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Usable Range:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(354, 31)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Phone Memory Book"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RichTextBox_ReadPhoneBook
        '
        Me.RichTextBox_ReadPhoneBook.Location = New System.Drawing.Point(3, 261)
        Me.RichTextBox_ReadPhoneBook.Name = "RichTextBox_ReadPhoneBook"
        Me.RichTextBox_ReadPhoneBook.ReadOnly = True
        Me.RichTextBox_ReadPhoneBook.Size = New System.Drawing.Size(354, 149)
        Me.RichTextBox_ReadPhoneBook.TabIndex = 16
        Me.RichTextBox_ReadPhoneBook.Text = ""
        '
        'Button_ReadCurrentPhoneBook
        '
        Me.Button_ReadCurrentPhoneBook.Location = New System.Drawing.Point(3, 228)
        Me.Button_ReadCurrentPhoneBook.Name = "Button_ReadCurrentPhoneBook"
        Me.Button_ReadCurrentPhoneBook.Size = New System.Drawing.Size(354, 27)
        Me.Button_ReadCurrentPhoneBook.TabIndex = 15
        Me.Button_ReadCurrentPhoneBook.Text = "Read All Current PhoneBook"
        Me.Button_ReadCurrentPhoneBook.UseVisualStyleBackColor = True
        '
        'Label_SelPhoneBook_Total
        '
        Me.Label_SelPhoneBook_Total.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_SelPhoneBook_Total.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_SelPhoneBook_Total.Location = New System.Drawing.Point(283, 87)
        Me.Label_SelPhoneBook_Total.Name = "Label_SelPhoneBook_Total"
        Me.Label_SelPhoneBook_Total.Size = New System.Drawing.Size(74, 23)
        Me.Label_SelPhoneBook_Total.TabIndex = 14
        Me.Label_SelPhoneBook_Total.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(225, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 23)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Total:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_SelPhoneBook_Used
        '
        Me.Label_SelPhoneBook_Used.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_SelPhoneBook_Used.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_SelPhoneBook_Used.Location = New System.Drawing.Point(283, 110)
        Me.Label_SelPhoneBook_Used.Name = "Label_SelPhoneBook_Used"
        Me.Label_SelPhoneBook_Used.Size = New System.Drawing.Size(74, 23)
        Me.Label_SelPhoneBook_Used.TabIndex = 12
        Me.Label_SelPhoneBook_Used.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(225, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 23)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Used:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_CurrentSelPhoneBook
        '
        Me.Label_CurrentSelPhoneBook.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_CurrentSelPhoneBook.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_CurrentSelPhoneBook.Location = New System.Drawing.Point(283, 64)
        Me.Label_CurrentSelPhoneBook.Name = "Label_CurrentSelPhoneBook"
        Me.Label_CurrentSelPhoneBook.Size = New System.Drawing.Size(74, 23)
        Me.Label_CurrentSelPhoneBook.TabIndex = 10
        Me.Label_CurrentSelPhoneBook.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(11, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(266, 23)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Selected PhoneBook Memory Storage is:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button_SelPhoneBook
        '
        Me.Button_SelPhoneBook.Location = New System.Drawing.Point(3, 34)
        Me.Button_SelPhoneBook.Name = "Button_SelPhoneBook"
        Me.Button_SelPhoneBook.Size = New System.Drawing.Size(354, 27)
        Me.Button_SelPhoneBook.TabIndex = 8
        Me.Button_SelPhoneBook.Text = "Select PhoneBook Memory Storage"
        Me.Button_SelPhoneBook.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Button_FactoryConfig)
        Me.Panel2.Location = New System.Drawing.Point(12, 219)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(364, 41)
        Me.Panel2.TabIndex = 2
        '
        'Button_FactoryConfig
        '
        Me.Button_FactoryConfig.Location = New System.Drawing.Point(3, 3)
        Me.Button_FactoryConfig.Name = "Button_FactoryConfig"
        Me.Button_FactoryConfig.Size = New System.Drawing.Size(354, 27)
        Me.Button_FactoryConfig.TabIndex = 7
        Me.Button_FactoryConfig.Text = "Factory Default Configuration"
        Me.Button_FactoryConfig.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Button_Query_PIN_Status)
        Me.Panel1.Controls.Add(Me.Button_PIN_Change)
        Me.Panel1.Controls.Add(Me.Button_PIN_OnOff)
        Me.Panel1.Controls.Add(Me.Label_PinStatus)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(12, 134)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(364, 79)
        Me.Panel1.TabIndex = 1
        '
        'Button_Query_PIN_Status
        '
        Me.Button_Query_PIN_Status.Location = New System.Drawing.Point(125, 43)
        Me.Button_Query_PIN_Status.Name = "Button_Query_PIN_Status"
        Me.Button_Query_PIN_Status.Size = New System.Drawing.Size(106, 27)
        Me.Button_Query_PIN_Status.TabIndex = 9
        Me.Button_Query_PIN_Status.Text = "Query Status PIN1"
        Me.Button_Query_PIN_Status.UseVisualStyleBackColor = True
        '
        'Button_PIN_Change
        '
        Me.Button_PIN_Change.Location = New System.Drawing.Point(251, 43)
        Me.Button_PIN_Change.Name = "Button_PIN_Change"
        Me.Button_PIN_Change.Size = New System.Drawing.Size(106, 27)
        Me.Button_PIN_Change.TabIndex = 8
        Me.Button_PIN_Change.Text = "Change PIN1"
        Me.Button_PIN_Change.UseVisualStyleBackColor = True
        '
        'Button_PIN_OnOff
        '
        Me.Button_PIN_OnOff.Location = New System.Drawing.Point(3, 43)
        Me.Button_PIN_OnOff.Name = "Button_PIN_OnOff"
        Me.Button_PIN_OnOff.Size = New System.Drawing.Size(106, 27)
        Me.Button_PIN_OnOff.TabIndex = 7
        Me.Button_PIN_OnOff.Text = "PIN1 On / Off"
        Me.Button_PIN_OnOff.UseVisualStyleBackColor = True
        '
        'Label_PinStatus
        '
        Me.Label_PinStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_PinStatus.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_PinStatus.Location = New System.Drawing.Point(125, 5)
        Me.Label_PinStatus.Name = "Label_PinStatus"
        Me.Label_PinStatus.Size = New System.Drawing.Size(106, 23)
        Me.Label_PinStatus.TabIndex = 6
        Me.Label_PinStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(131, 23)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "SIM PIN1 is:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Label_RegistrationStatus)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.Label_NomeOperatore)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.ProgressBar_Quality)
        Me.Panel3.Controls.Add(Me.ProgressBar_Level)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Location = New System.Drawing.Point(12, 12)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(364, 116)
        Me.Panel3.TabIndex = 0
        '
        'Label_RegistrationStatus
        '
        Me.Label_RegistrationStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_RegistrationStatus.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_RegistrationStatus.Location = New System.Drawing.Point(148, 79)
        Me.Label_RegistrationStatus.Name = "Label_RegistrationStatus"
        Me.Label_RegistrationStatus.Size = New System.Drawing.Size(209, 23)
        Me.Label_RegistrationStatus.TabIndex = 7
        Me.Label_RegistrationStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(3, 79)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(149, 23)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Registration Status:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_NomeOperatore
        '
        Me.Label_NomeOperatore.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_NomeOperatore.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_NomeOperatore.Location = New System.Drawing.Point(148, 53)
        Me.Label_NomeOperatore.Name = "Label_NomeOperatore"
        Me.Label_NomeOperatore.Size = New System.Drawing.Size(209, 23)
        Me.Label_NomeOperatore.TabIndex = 5
        Me.Label_NomeOperatore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(131, 23)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Network Operator:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(182, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Signal Bit Error (ber):"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar_Quality
        '
        Me.ProgressBar_Quality.Location = New System.Drawing.Point(191, 29)
        Me.ProgressBar_Quality.Maximum = 7
        Me.ProgressBar_Quality.Name = "ProgressBar_Quality"
        Me.ProgressBar_Quality.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ProgressBar_Quality.Size = New System.Drawing.Size(166, 21)
        Me.ProgressBar_Quality.Step = 1
        Me.ProgressBar_Quality.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar_Quality.TabIndex = 1
        Me.ProgressBar_Quality.Value = 2
        '
        'ProgressBar_Level
        '
        Me.ProgressBar_Level.Location = New System.Drawing.Point(191, 4)
        Me.ProgressBar_Level.Maximum = 31
        Me.ProgressBar_Level.Name = "ProgressBar_Level"
        Me.ProgressBar_Level.Size = New System.Drawing.Size(166, 21)
        Me.ProgressBar_Level.TabIndex = 0
        Me.ProgressBar_Level.Value = 10
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Signal Level (rssi):"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FullPanel
        '
        Me.FullPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FullPanel.Controls.Add(Me.MainPanel)
        Me.FullPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FullPanel.Location = New System.Drawing.Point(0, 0)
        Me.FullPanel.Name = "FullPanel"
        Me.FullPanel.Size = New System.Drawing.Size(1127, 443)
        Me.FullPanel.TabIndex = 2
        '
        'Form_GSM_Commander
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1127, 443)
        Me.Controls.Add(Me.FullPanel)
        Me.MaximizeBox = False
        Me.Name = "Form_GSM_Terminal"
        Me.Text = "Form1"
        Me.MainPanel.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.FullPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar_Quality As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBar_Level As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label_NomeOperatore As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button_PIN_Change As System.Windows.Forms.Button
    Friend WithEvents Button_PIN_OnOff As System.Windows.Forms.Button
    Friend WithEvents Label_PinStatus As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button_Query_PIN_Status As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button_FactoryConfig As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Button_SelPhoneBook As System.Windows.Forms.Button
    Friend WithEvents Label_CurrentSelPhoneBook As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label_SelPhoneBook_Total As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label_SelPhoneBook_Used As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button_ReadCurrentPhoneBook As System.Windows.Forms.Button
    Friend WithEvents RichTextBox_ReadPhoneBook As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label_RegistrationStatus As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label_SelPhoneBook_WLunNumero As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label_SelPhoneBook_WRange As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label_SelPhoneBook_WTipi As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label_SelPhoneBook_WLunTesto As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents FullPanel As System.Windows.Forms.Panel

End Class
