' Lets the user view and edit the thresholds of one parameter group: a high and a low threshold on
' active power, a high threshold on reactive power and a low threshold on power factor, each with
' ON values, OFF values and a delay. On Load, SetControls copies current values and limits from
' _MAIN_Application's parameter tables into the public P_ fields and the private Max_/Min_ fields.
' It then builds three coloured panels of text boxes and calls Aggiorna_Form to fill them. Each
' box's Validated handler checks a new entry against the other thresholds of its group and the
' stored limits, updates the matching P_ field and refreshes the form through Aggiorna_Form. OK
' runs a last set of consistency prompts before closing with DialogResult.OK, and the P_ fields
' hold the values the dialog ends with.
Imports System
Imports System.Windows.Forms


Public Class Dialog_SetSoglie


    ''' <summary>
    ''' Name of the parameter group being edited; it must be assigned before the form loads, because
    ''' SetControls reads only from the group whose GroupName equals it. With no matching group
    ''' every P_ field and every limit stays 0.
    ''' </summary>
    Public GruppoFunzioni As String

    ''' <summary>
    ''' Active power thresholds, shown on screen as P28 (high ON), P29 (high OFF), P31 (low ON), P30
    ''' (low OFF) and P32 (delay). Edits keep high ON at or above high OFF and low ON at or below
    ''' low OFF, and a pair with both members at 0 is treated as excluded.
    ''' </summary>
    Public P_SogliaAltaW_ON As Integer = 0
    Public P_SogliaAltaW_OFF As Integer = 0
    Public P_SogliaBassaW_ON As Integer = 0
    Public P_SogliaBassaW_OFF As Integer = 0
    Public P_DelaySogliaW As Integer = 0

    ''' <summary>
    ''' Reactive power high threshold, shown as P33 (ON), P34 (OFF) and P35 (delay); ON is kept at
    ''' or above OFF, as in the active high pair.
    ''' </summary>
    Public P_SogliaAltaQ_ON As Integer = 0
    Public P_SogliaAltaQ_OFF As Integer = 0
    Public P_DelaySogliaQ As Integer = 0

    ''' <summary>
    ''' Power factor low threshold, shown as P37 (ON), P36 (OFF) and P38 (delay); ON is kept at or
    ''' below OFF, as in the active low pair.
    ''' </summary>
    Public P_SogliaLowPF_ON As Integer = 0
    Public P_SogliaLowPF_OFF As Integer = 0
    Public P_DelaySogliaPF As Integer = 0

    ''' <summary>
    ''' Inclusive limits copied from each parameter's Max and Min on load and passed to
    ''' Check_Max_Min by the Validated handlers. A parameter not found in the group leaves both of
    ''' its limits at 0, so only an entry of 0 can pass for it.
    ''' </summary>
    Private Max_WH_ON As Integer
    Private Min_WH_ON As Integer
    Private Max_WH_OFF As Integer
    Private Min_WH_OFF As Integer
    Private Max_WL_ON As Integer
    Private Min_WL_ON As Integer
    Private Max_WL_OFF As Integer
    Private Min_WL_OFF As Integer
    Private Max_DelayW As Integer
    Private Min_DelayW As Integer

    Private Max_QH_ON As Integer
    Private Min_QH_ON As Integer
    Private Max_QH_OFF As Integer
    Private Min_QH_OFF As Integer
    Private Max_DelayQ As Integer
    Private Min_DelayQ As Integer

    Private Max_PFL_ON As Integer
    Private Min_PFL_ON As Integer
    Private Max_PFL_OFF As Integer
    Private Min_PFL_OFF As Integer
    Private Max_DelayPF As Integer
    Private Min_DelayPF As Integer
    ''' <summary>
    ''' Created together with the form, so the Handles clauses below are bound from construction on;
    ''' SetControls only positions these controls and adds them to the cells it builds.
    ''' </summary>
    Private WithEvents Btn_OFF_Attiva_LOW As New Button
    Private WithEvents Btn_OFF_Attiva_HIGH As New Button
    Private WithEvents Btn_OFF_Reattiva_HIGH As New Button
    Private WithEvents Btn_OFF_PowerFactor_LOW As New Button
    Private WithEvents TB_SogliaAltaW_ON As New TextBox
    Private WithEvents TB_SogliaAltaW_OFF As New TextBox
    Private WithEvents TB_SogliaBassaW_ON As New TextBox
    Private WithEvents TB_SogliaBassaW_OFF As New TextBox
    Private WithEvents TB_DelaySogliaW As New TextBox
    Private WithEvents TB_SogliaAltaQ_ON As New TextBox
    Private WithEvents TB_SogliaAltaQ_OFF As New TextBox
    Private WithEvents TB_DelaySogliaQ As New TextBox
    Private WithEvents TB_SogliaBassoPF_ON As New TextBox
    Private WithEvents TB_SogliaBassoPF_OFF As New TextBox
    Private WithEvents TB_DelaySogliaPF As New TextBox

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Low active pair with ON (P31) at 0 while OFF (P30) is still set. Once the user confirms,
        ' OFF is zeroed as well, so the pair reads as excluded; answering No leaves the dialog
        ' open with nothing changed.
        If (P_SogliaBassaW_ON = 0) And (P_SogliaBassaW_OFF > 0) Then
            If MsgBox("Potenza Attiva: con P31 = 0, la soglia bassa rimane esclusa. Sei sicuro ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            P_SogliaBassaW_OFF = 0
        End If

        ' High active pair with OFF (P29) at 0 while ON (P28) is set. If the low pair is already
        ' excluded, the user only confirms the zero; otherwise confirming also zeroes ON and
        ' excludes the high threshold. Example: P28=500, P29=0, P31=100, P30=200 takes the second
        ' branch and ends with P28=0.
        If (P_SogliaAltaW_OFF = 0) And (P_SogliaAltaW_ON > 0) Then
            If (P_SogliaBassaW_ON = 0) And (P_SogliaBassaW_OFF = 0) Then
                If MsgBox("Potenza Attiva: la soglia alta di ripristino P29 vale zero. Sicuro di confermarla ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            Else
                If MsgBox("Potenza Attiva: la soglia alta di ripristino P29 vale zero ma è presente la soglia bassa. Se si prosegue, la soglia alta verrà esclusa. Confermi ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    P_SogliaAltaW_ON = 0
                End If
            End If
        End If

        ' Reactive pair with OFF (P34) at 0 and ON set is only confirmed; unlike the active and
        ' power factor cases, no value is changed.
        If (P_SogliaAltaQ_OFF = 0) And (P_SogliaAltaQ_ON > 0) Then
            If MsgBox("Potenza Reattiva: la soglia di ripristino P34 vale zero. Sicuro di confermarla ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If

        ' Same handling as the low active pair: confirming zeroes OFF (P36), so the power factor
        ' pair becomes fully excluded.
        If (P_SogliaLowPF_ON = 0) And (P_SogliaLowPF_OFF > 0) Then
            If MsgBox("Fattore di potenza: con P37 = 0, la soglia rimane esclusa. Sei sicuro ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            P_SogliaLowPF_OFF = 0
        End If

        ' Reached only when no prompt above was answered No; values changed by those prompts are
        ' not written back to the text boxes before closing.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closing with Cancel restores nothing: every entry accepted by a Validated handler has
    ''' already been written into its P_ field, so only DialogResult tells the outcome apart.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' The controls are built at Load, so GruppoFunzioni has to be set before the form is shown.
    ''' </summary>
    Private Sub Dialog_SetSoglie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetControls()

    End Sub

    ''' <summary>
    ''' Reads the group's parameters, then rebuilds Main_Panel from scratch. It adds a title label
    ''' and three stacked panels, each with a caption label and a 2x2 TableLayoutPanel whose top row
    ''' carries the threshold cells and whose bottom row spans both columns for the delay. It ends
    ''' with Aggiorna_Form so the newly placed boxes receive their text and the buttons their
    ''' captions.
    ''' </summary>
    Private Sub SetControls()

        ' Ypos tracks the bottom edge of the last control stacked in Main_Panel; each panel's Top
        ' is Ypos plus the 10 pixel gap taken from Area.Y.
        Dim Ypos As Integer = 0
        ' Area leaves a 15 pixel margin on each side of the client width; only its X, Y and Width
        ' are read, never its height.
        Dim Area As Rectangle = New Rectangle(15, 10, Me.ClientSize.Width - 30, 1)


        ' Each entry of the group's Index list is a position in Application_Parameters, and the
        ' parameter's Key decides which P_ field and limits it fills. Keys that match no branch
        ' are ignored, and if a key occurs more than once the later occurrence overwrites the
        ' earlier.
        For i As Integer = 0 To _MAIN_Application.HW_Parameters_Group.Count - 1
            If _MAIN_Application.HW_Parameters_Group(i).GroupName = GruppoFunzioni Then
                For k As Integer = 0 To _MAIN_Application.HW_Parameters_Group(i).Index.Count - 1

                    Dim Indice As Integer = CInt(_MAIN_Application.HW_Parameters_Group(i).Index(k))

                    If _MAIN_Application.Application_Parameters(Indice).Key = "SogliaAltaW_ON" Then
                        P_SogliaAltaW_ON = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_WH_ON = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_WH_ON = _MAIN_Application.Application_Parameters(Indice).Min
                    End If
                    If _MAIN_Application.Application_Parameters(Indice).Key = "SogliaAltaW_OFF" Then
                        P_SogliaAltaW_OFF = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_WH_OFF = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_WH_OFF = _MAIN_Application.Application_Parameters(Indice).Min
                    End If
                    If _MAIN_Application.Application_Parameters(Indice).Key = "SogliaBassaW_ON" Then
                        P_SogliaBassaW_ON = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_WL_ON = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_WL_ON = _MAIN_Application.Application_Parameters(Indice).Min
                    End If
                    If _MAIN_Application.Application_Parameters(Indice).Key = "SogliaBassaW_OFF" Then
                        P_SogliaBassaW_OFF = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_WL_OFF = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_WL_OFF = _MAIN_Application.Application_Parameters(Indice).Min
                    End If
                    ' Delay keys fill their fields in the same way; the captions built below give
                    ' the delay in steps of 10 ms.
                    If _MAIN_Application.Application_Parameters(Indice).Key = "DelaySogliaW" Then
                        P_DelaySogliaW = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_DelayW = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_DelayW = _MAIN_Application.Application_Parameters(Indice).Min
                    End If

                    If _MAIN_Application.Application_Parameters(Indice).Key = "SogliaAltaQ_ON" Then
                        P_SogliaAltaQ_ON = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_QH_ON = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_QH_ON = _MAIN_Application.Application_Parameters(Indice).Min
                    End If
                    If _MAIN_Application.Application_Parameters(Indice).Key = "SogliaAltaQ_OFF" Then
                        P_SogliaAltaQ_OFF = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_QH_OFF = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_QH_OFF = _MAIN_Application.Application_Parameters(Indice).Min
                    End If
                    If _MAIN_Application.Application_Parameters(Indice).Key = "DelaySogliaQ" Then
                        P_DelaySogliaQ = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_DelayQ = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_DelayQ = _MAIN_Application.Application_Parameters(Indice).Min
                    End If

                    If _MAIN_Application.Application_Parameters(Indice).Key = "SogliaLowPF_ON" Then
                        P_SogliaLowPF_ON = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_PFL_ON = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_PFL_ON = _MAIN_Application.Application_Parameters(Indice).Min
                    End If
                    If _MAIN_Application.Application_Parameters(Indice).Key = "SogliaLowPF_OFF" Then
                        P_SogliaLowPF_OFF = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_PFL_OFF = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_PFL_OFF = _MAIN_Application.Application_Parameters(Indice).Min
                    End If

                    If _MAIN_Application.Application_Parameters(Indice).Key = "DelaySogliaPF" Then
                        P_DelaySogliaPF = _MAIN_Application.Application_Parameters(Indice).CurVal
                        Max_DelayPF = _MAIN_Application.Application_Parameters(Indice).Max
                        Min_DelayPF = _MAIN_Application.Application_Parameters(Indice).Min
                    End If

                Next k
            End If
        Next i


        '-----
        '___________ Preparazione Box Selezioni
        '-----
        Me.Main_Panel.Controls.Clear()
        Dim Label_Titolo As New Label()
        With Label_Titolo
            .Name = "Label_Titolo"
            .Top = Area.Y
            .Left = Area.X
            .Width = Area.Width
            .Height = 28
            .BackColor = System.Drawing.Color.Cyan
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "Impostazione Soglie"
            .TextAlign = ContentAlignment.MiddleCenter
            .BorderStyle = BorderStyle.Fixed3D
        End With

        'Aggiungo il label al pannello
        Me.Main_Panel.Controls.Add(Label_Titolo)
        ' Ypos takes the Bottom of the control just added, the title label: 10 + 28 = 38.
        Ypos = Me.Main_Panel.Controls.Item(Me.Main_Panel.Controls.Count - 1).Bottom

        ''''''''''''' Pannello Attiva
        Dim tabP_W As TableLayoutPanel

        ' Each of the three panels is 125 pixels high and sits 10 pixels below the previous
        ' bottom. With the title ending at 38, they start at 48, 183 and 318, and Ypos ends at
        ' 443.
        Dim Pann_Attiva As New Panel
        With Pann_Attiva
            .Name = "Pann_Attiva"
            .Tag = "ATTIVA"
            .Top = Ypos + Area.Y
            .Height = 125
            ' Ypos is updated inside the With block after Height is set, so the next panel stacks
            ' directly below this one.
            Ypos = .Top + .Height
            .Left = Area.X
            .Width = Area.Width
            .BorderStyle = BorderStyle.Fixed3D
            .BackColor = Color.LightCyan
        End With
        Main_Panel.Controls.Add(Pann_Attiva)
        ''''''''''''' Pannello Reattiva
        Dim tabP_Q As TableLayoutPanel

        Dim Pann_Reattiva As New Panel
        With Pann_Reattiva
            .Name = "Pann_Reattiva"
            .Tag = "REATTIVA"
            .Top = Ypos + Area.Y
            .Height = 125
            Ypos = .Top + .Height
            .Left = Area.X
            .Width = Area.Width
            .BorderStyle = BorderStyle.Fixed3D
            .BackColor = Color.LemonChiffon
        End With
        Main_Panel.Controls.Add(Pann_Reattiva)
        ''''''''''''' Pannello PowerFactor
        Dim tabP_PF As TableLayoutPanel

        Dim Pann_PowerFactor As New Panel
        With Pann_PowerFactor
            .Name = "Pann_PowerFactor"
            .Tag = "POWERFACTOR"
            .Top = Ypos + Area.Y
            .Height = 125
            Ypos = .Top + .Height
            .Left = Area.X
            .Width = Area.Width
            .BorderStyle = BorderStyle.Fixed3D
            .BackColor = Color.MistyRose
        End With
        Main_Panel.Controls.Add(Pann_PowerFactor)

        ''''''''''''''''''''''''''''  Contenuto Pannello Attiva
        Dim Label_Attiva As New Label
        ' Caption across the top of the panel; with AutoSize off, its default height decides where
        ' the table below begins.
        With Label_Attiva
            .Name = "Label_Attiva"
            .Tag = "ATTIVA"
            .AutoSize = False
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "Soglie alla Potenza Attiva (W)"
            .Top = 0
            .Left = 5
            .Width = Area.Width - 10
            .TextAlign = ContentAlignment.MiddleCenter
            .BorderStyle = BorderStyle.Fixed3D
        End With
        Main_Panel.Controls("Pann_Attiva").Controls.Add(Label_Attiva)


        'TabPanel_Attiva control. This will be the parent of the TabPanel 1 controls.
        tabP_W = New TableLayoutPanel
        ' Two equal columns, and two rows splitting the 98 pixel height 75/25. The top row holds
        ' the low cell (column 0) and the high cell (column 1); the bottom row holds the delay
        ' cell spanning both columns.
        With tabP_W
            .Name = "TabPanel_Attiva"
            .Tag = "ATTIVA"
            .ColumnCount = 2
            .RowCount = 2
            .CellBorderStyle = TableLayoutPanelCellBorderStyle.Inset
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
            .RowStyles.Add(New RowStyle(SizeType.Percent, 75.0F))
            .RowStyles.Add(New RowStyle(SizeType.Percent, 25.0F))
            .Top = Label_Attiva.Bottom
            .Left = 5
            .Height = 98
            .Width = Area.Width - 10
        End With
        Main_Panel.Controls("Pann_Attiva").Controls.Add(tabP_W)

        'Add the control(s) to the TableLayoutPanel cell
        Dim Cella_W_Bassa As New Panel
        With Cella_W_Bassa
            .Dock = System.Windows.Forms.DockStyle.Fill
        End With
        tabP_W.Controls.Add(Cella_W_Bassa)
        ' The lookup by name through Pann_Attiva returns Cella_W_Bassa itself, because it is the
        ' first child added to the table. The Controls.Item indexes used below (0 low, 1 high, 2
        ' delay) depend on this order of addition.
        tabP_W.SetCellPosition(Main_Panel.Controls("Pann_Attiva").Controls(tabP_W.Name).Controls.Item(0), New TableLayoutPanelCellPosition(0, 0))

        'Add the control(s) to the TableLayoutPanel cell
        Dim Cella_W_Alta As New Panel
        With Cella_W_Alta
            .Dock = DockStyle.Fill
        End With
        tabP_W.Controls.Add(Cella_W_Alta)
        tabP_W.SetCellPosition(Main_Panel.Controls("Pann_Attiva").Controls(tabP_W.Name).Controls.Item(1), New TableLayoutPanelCellPosition(1, 0))

        'Pulsante per Attivazione/disattivazione SogliaBassaW
        With Btn_OFF_Attiva_LOW
            .AutoSize = True
            ' Centres the button horizontally from the current widths of the cell and of the
            ' button; the Double result is rounded when stored in Left.
            .Left = tabP_W.Controls.Item(0).Width / 2 - .Width / 2
            .Top = 0
            .TabIndex = 0
            .BackColor = Color.Gainsboro

        End With
        ' Only placed here; its caption and colour are set later by Aggiorna_Form.
        tabP_W.Controls.Item(0).Controls.Add(Btn_OFF_Attiva_LOW)

        ' In the low cell the ON box (P31) sits on the left edge and the OFF box (P30) on the
        ' right edge, both directly under the button.
        With TB_SogliaBassaW_ON
            .Top = Btn_OFF_Attiva_LOW.Bottom
            .Left = 0
            .BackColor = Color.LightSalmon
            .TabIndex = 2
            .MaxLength = 5
            ' KeyPress for every box goes to the shared TB_Input_KeyPress, while each box's
            ' Validated is bound to its own handler by a Handles clause.
            AddHandler TB_SogliaBassaW_ON.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_W.Controls.Item(0).Controls.Add(TB_SogliaBassaW_ON)

        With TB_SogliaBassaW_OFF
            .Top = Btn_OFF_Attiva_LOW.Bottom
            .Left = tabP_W.Controls.Item(0).Width - .Width
            .BackColor = Color.LightGreen
            .TabIndex = 3
            .MaxLength = 5
            AddHandler TB_SogliaBassaW_OFF.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_W.Controls.Item(0).Controls.Add(TB_SogliaBassaW_OFF)

        ' Each caption label copies the Left and Width of the box above it, so the parameter
        ' number sits centred beneath that box.
        Dim Label_SogliaBassaW_ON = New Label
        With Label_SogliaBassaW_ON
            .AutoSize = False
            .Top = TB_SogliaBassaW_ON.Bottom
            .Left = TB_SogliaBassaW_ON.Left
            .Width = TB_SogliaBassaW_ON.Width
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "P31"
        End With
        tabP_W.Controls.Item(0).Controls.Add(Label_SogliaBassaW_ON)

        Dim Label_SogliaBassaW_OFF = New Label
        With Label_SogliaBassaW_OFF
            .AutoSize = False
            .Top = TB_SogliaBassaW_OFF.Bottom
            .Left = TB_SogliaBassaW_OFF.Left
            .Width = TB_SogliaBassaW_OFF.Width
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "P30"
        End With
        tabP_W.Controls.Item(0).Controls.Add(Label_SogliaBassaW_OFF)

        'Pulsante per Attivazione/disattivazione SogliaAltaW 
        With Btn_OFF_Attiva_HIGH
            .AutoSize = True
            .Left = tabP_W.Controls.Item(1).Width / 2 - .Width / 2
            .Top = 0
            .TabIndex = 1
            .BackColor = Color.Gainsboro
        End With
        tabP_W.Controls.Item(1).Controls.Add(Btn_OFF_Attiva_HIGH)

        ' In the high cell the order is reversed: OFF (P29) on the left and ON (P28) on the right.
        With TB_SogliaAltaW_OFF
            .Top = Btn_OFF_Attiva_HIGH.Bottom
            .Left = 0
            .BackColor = Color.LightGreen
            .MaxLength = 5
            .TabIndex = 4
            AddHandler TB_SogliaAltaW_OFF.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_W.Controls.Item(1).Controls.Add(TB_SogliaAltaW_OFF)

        With TB_SogliaAltaW_ON
            .Top = Btn_OFF_Attiva_HIGH.Bottom
            .Left = tabP_W.Controls.Item(1).Width - .Width
            .BackColor = Color.LightSalmon
            .MaxLength = 5
            .TabIndex = 5
            AddHandler TB_SogliaAltaW_ON.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_W.Controls.Item(1).Controls.Add(TB_SogliaAltaW_ON)

        ' Placed under TB_SogliaAltaW_OFF, so P29 captions the OFF box; the next label, under
        ' TB_SogliaAltaW_ON, shows P28.
        Dim Label_SogliaAltaW_ON = New Label
        With Label_SogliaAltaW_ON
            .AutoSize = False
            .Top = TB_SogliaAltaW_OFF.Bottom
            .Left = TB_SogliaAltaW_OFF.Left
            .Width = TB_SogliaAltaW_OFF.Width
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "P29"
        End With
        tabP_W.Controls.Item(1).Controls.Add(Label_SogliaAltaW_ON)


        Dim Label_SogliaAltaW_OFF = New Label
        With Label_SogliaAltaW_OFF
            .AutoSize = False
            .Top = TB_SogliaAltaW_ON.Bottom
            .Left = TB_SogliaAltaW_ON.Left
            .Width = TB_SogliaAltaW_ON.Width
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "P28"
        End With
        tabP_W.Controls.Item(1).Controls.Add(Label_SogliaAltaW_OFF)

        ' Delay cell with zero margin, docked to fill, then put at column 0 of row 1 and spanned
        ' over both columns.
        Dim Cella_W_Ritardo As New Panel
        With Cella_W_Ritardo
            .Margin = New System.Windows.Forms.Padding(0)
            .Dock = System.Windows.Forms.DockStyle.Fill
        End With
        tabP_W.Controls.Add(Cella_W_Ritardo)
        tabP_W.SetCellPosition(Main_Panel.Controls("Pann_Attiva").Controls(tabP_W.Name).Controls.Item(2), New TableLayoutPanelCellPosition(0, 1))
        tabP_W.SetColumnSpan(Main_Panel.Controls("Pann_Attiva").Controls(tabP_W.Name).Controls.Item(2), 2)

        With TB_DelaySogliaW

            .TabIndex = 6
            .MaxLength = 5
            AddHandler TB_DelaySogliaW.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_W.Controls.Item(2).Controls.Add(TB_DelaySogliaW)
        ' centra reads the parent's client size, so it is called only after the box has been added
        ' to its cell.
        centra(TB_DelaySogliaW)
        Dim Label_DelaySogliaW = New Label
        With Label_DelaySogliaW
            .AutoSize = True
            .Top = 3
            .Left = 5
            .TextAlign = ContentAlignment.MiddleLeft
            .Text = "Ritardo intervento P32 (x10mS)"
        End With
        tabP_W.Controls.Item(2).Controls.Add(Label_DelaySogliaW)

        '------------------------------------------------------------------------------------------------
        '''''''''''''''''''''''' Contenuto Pannello Reattiva
        Dim Label_Reattiva = New Label
        With Label_Reattiva

            .Name = "Label_Reattiva"
            .Tag = "REATTIVA"
            .AutoSize = False
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "Soglie alla Potenza Reattiva (var)"
            .Top = 0
            .Left = 5
            .Width = Area.Width - 10
            .TextAlign = ContentAlignment.MiddleCenter
            .BorderStyle = BorderStyle.Fixed3D
        End With
        Me.Main_Panel.Controls("Pann_Reattiva").Controls.Add(Label_Reattiva)

        'TabPanel_Reattiva . This will be the parent of the TabPanel 1 controls.
        tabP_Q = New TableLayoutPanel
        With tabP_Q
            .Name = "TabPanel_Reattiva"
            .Tag = "REATTIVA"
            .ColumnCount = 2
            .RowCount = 2
            .CellBorderStyle = TableLayoutPanelCellBorderStyle.Inset
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
            .RowStyles.Add(New RowStyle(SizeType.Percent, 75.0F))
            .RowStyles.Add(New RowStyle(SizeType.Percent, 25.0F))
            .Top = Label_Attiva.Bottom
            .Left = 5
            .Height = 98
            .Width = Area.Width - 10
        End With
        Main_Panel.Controls("Pann_Reattiva").Controls.Add(tabP_Q)

        'Add the control(s) to the TableLayoutPanel cell
        Dim Cella_Q_Alta As New Panel
        With Cella_Q_Alta
            .Dock = DockStyle.Fill
        End With
        tabP_Q.Controls.Add(Cella_Q_Alta)
        tabP_Q.SetCellPosition(Main_Panel.Controls("Pann_Reattiva").Controls(tabP_Q.Name).Controls.Item(0), New TableLayoutPanelCellPosition(1, 0))

        'Pulsante per Attivazione/disattivazione SogliaReattiva  
        With Btn_OFF_Reattiva_HIGH
            .AutoSize = True
            .Left = tabP_Q.Controls.Item(0).Width / 2 - .Width / 2
            .Top = 0
            .BackColor = Color.Gainsboro
        End With
        tabP_Q.Controls.Item(0).Controls.Add(Btn_OFF_Reattiva_HIGH)

        ' OFF (P34) on the left and ON (P33) on the right, laid out like the active high cell.
        With TB_SogliaAltaQ_OFF
            .Top = Btn_OFF_Reattiva_HIGH.Bottom
            .Left = 0
            .BackColor = Color.LightGreen
            .MaxLength = 5
            .TabIndex = 7
            AddHandler TB_SogliaAltaQ_OFF.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_Q.Controls.Item(0).Controls.Add(TB_SogliaAltaQ_OFF)

        With TB_SogliaAltaQ_ON
            .Top = Btn_OFF_Reattiva_HIGH.Bottom
            .Left = tabP_Q.Controls.Item(0).Width - .Width
            .BackColor = Color.LightSalmon
            .MaxLength = 5
            .TabIndex = 8
            AddHandler TB_SogliaAltaQ_ON.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_Q.Controls.Item(0).Controls.Add(TB_SogliaAltaQ_ON)


        ' Placed under the OFF box, so P34 captions TB_SogliaAltaQ_OFF and the next label shows
        ' P33 under the ON box.
        Dim Label_SogliaAltaQ_ON = New Label
        With Label_SogliaAltaQ_ON
            .AutoSize = False
            .Top = TB_SogliaAltaQ_OFF.Bottom
            .Left = TB_SogliaAltaQ_OFF.Left
            .Width = TB_SogliaAltaQ_OFF.Width
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "P34"
        End With
        tabP_Q.Controls.Item(0).Controls.Add(Label_SogliaAltaQ_ON)

        Dim Label_SogliaAltaQ_OFF = New Label
        With Label_SogliaAltaQ_OFF
            .AutoSize = False
            .Top = TB_SogliaAltaQ_ON.Bottom
            .Left = TB_SogliaAltaQ_ON.Left
            .Width = TB_SogliaAltaQ_ON.Width
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "P33"
        End With
        tabP_Q.Controls.Item(0).Controls.Add(Label_SogliaAltaQ_OFF)

        ' The delay cell is the table's second child here, hence Item(1) in the calls below.
        Dim Cella_Q_Ritardo As New Panel
        With Cella_Q_Ritardo
            .Margin = New System.Windows.Forms.Padding(0)
            .Dock = System.Windows.Forms.DockStyle.Fill
        End With
        tabP_Q.Controls.Add(Cella_Q_Ritardo)
        tabP_Q.SetCellPosition(Main_Panel.Controls("Pann_Reattiva").Controls(tabP_Q.Name).Controls.Item(1), New TableLayoutPanelCellPosition(0, 1))
        tabP_Q.SetColumnSpan(Main_Panel.Controls("Pann_Reattiva").Controls(tabP_Q.Name).Controls.Item(1), 2)

        With TB_DelaySogliaQ
            .TabIndex = 9
            .MaxLength = 5
            AddHandler TB_DelaySogliaQ.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_Q.Controls.Item(1).Controls.Add(TB_DelaySogliaQ)
        centra(TB_DelaySogliaQ)
        Dim Label_DelaySogliaQ = New Label
        With Label_DelaySogliaQ
            .AutoSize = True
            .Top = 3
            .Left = 5
            .TextAlign = ContentAlignment.MiddleLeft
            .Text = "Ritardo intervento P35 (x10mS)"
        End With
        tabP_Q.Controls.Item(1).Controls.Add(Label_DelaySogliaQ)

        '---------------------------------------------------------------------------------------------------
        '''''''''''''''''''''' Contenuto Pannello PowerFactor
        Dim Label_PowerFactor = New Label
        With Label_PowerFactor
            .Name = "Label_PowerFactor (cos)"
            .Tag = "POWERFACTOR"
            .AutoSize = False
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "Soglie al Fattore di Potenza"
            .Top = 0
            .Left = 5
            .Width = Area.Width - 10
            .TextAlign = ContentAlignment.MiddleCenter
            .BorderStyle = BorderStyle.Fixed3D
        End With
        Main_Panel.Controls("Pann_PowerFactor").Controls.Add(Label_PowerFactor)

        'tabP_PowerFactors control. This will be the parent of the tabPanel_1 controls.
        tabP_PF = New TableLayoutPanel
        With tabP_PF
            .Name = "TabPanel_PowerFactor"
            .Tag = "POWERFACTOR"
            .ColumnCount = 2
            .RowCount = 2
            .CellBorderStyle = TableLayoutPanelCellBorderStyle.Inset
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
            .RowStyles.Add(New RowStyle(SizeType.Percent, 75.0F))
            .RowStyles.Add(New RowStyle(SizeType.Percent, 25.0F))
            .Top = Label_Attiva.Bottom
            .Left = 5
            .Height = 98
            .Width = Area.Width - 10
        End With
        Main_Panel.Controls("Pann_PowerFactor").Controls.Add(tabP_PF)

        'Add the control(s) to the TableLayoutPanel cell
        Dim Cella_PF_Bassa As New Panel
        With Cella_PF_Bassa
            .Dock = DockStyle.Fill
        End With
        tabP_PF.Controls.Add(Cella_PF_Bassa)
        tabP_PF.SetCellPosition(Main_Panel.Controls("Pann_PowerFactor").Controls(tabP_PF.Name).Controls.Item(0), New TableLayoutPanelCellPosition(0, 0))

        'Pulsante per Attivazione/disattivazione SogliaBassaQf
        With Btn_OFF_PowerFactor_LOW
            .AutoSize = True
            .Left = tabP_PF.Controls.Item(0).Width / 2 - .Width / 2
            .Top = 0
            .BackColor = Color.Gainsboro
        End With
        tabP_PF.Controls.Item(0).Controls.Add(Btn_OFF_PowerFactor_LOW)

        With TB_SogliaBassoPF_ON
            .Top = Btn_OFF_PowerFactor_LOW.Bottom
            .Left = 0
            .BackColor = Color.LightSalmon
            .TabIndex = 10
            ' The power factor boxes accept at most 4 characters, against 5 for every other box.
            .MaxLength = 4
            AddHandler TB_SogliaBassoPF_ON.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_PF.Controls.Item(0).Controls.Add(TB_SogliaBassoPF_ON)

        With TB_SogliaBassoPF_OFF
            .Top = Btn_OFF_PowerFactor_LOW.Bottom
            .Left = tabP_PF.Controls.Item(0).Width - .Width
            .BackColor = Color.LightGreen
            .TabIndex = 11
            .MaxLength = 4
            AddHandler TB_SogliaBassoPF_OFF.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_PF.Controls.Item(0).Controls.Add(TB_SogliaBassoPF_OFF)

        Dim Label_SogliaBassoPF_ON = New Label
        With Label_SogliaBassoPF_ON
            .AutoSize = False
            .Top = TB_SogliaBassoPF_ON.Bottom
            .Left = TB_SogliaBassoPF_ON.Left
            .Width = TB_SogliaBassoPF_ON.Width
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "P37"
        End With
        tabP_PF.Controls.Item(0).Controls.Add(Label_SogliaBassoPF_ON)

        Dim Label_SogliaBassoPF_OFF = New Label
        With Label_SogliaBassoPF_OFF
            .AutoSize = False
            .Top = TB_SogliaBassoPF_OFF.Bottom
            .Left = TB_SogliaBassoPF_OFF.Left
            .Width = TB_SogliaBassoPF_OFF.Width
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
            .Text = "P36"
        End With
        tabP_PF.Controls.Item(0).Controls.Add(Label_SogliaBassoPF_OFF)

        Dim Cella_PF_Ritardo As New Panel
        With Cella_PF_Ritardo
            .Margin = New System.Windows.Forms.Padding(0)
            .Dock = System.Windows.Forms.DockStyle.Fill
        End With
        tabP_PF.Controls.Add(Cella_PF_Ritardo)
        tabP_PF.SetCellPosition(Main_Panel.Controls("Pann_PowerFactor").Controls(tabP_PF.Name).Controls.Item(1), New TableLayoutPanelCellPosition(0, 1))
        tabP_PF.SetColumnSpan(Main_Panel.Controls("Pann_PowerFactor").Controls(tabP_PF.Name).Controls.Item(1), 2)

        With TB_DelaySogliaPF

            .TabIndex = 12
            .MaxLength = 5
            AddHandler TB_DelaySogliaPF.KeyPress, AddressOf TB_Input_KeyPress
        End With
        tabP_PF.Controls.Item(1).Controls.Add(TB_DelaySogliaPF)
        centra(TB_DelaySogliaPF)
        Dim Label_DelaySogliaPF = New Label
        With Label_DelaySogliaPF
            .AutoSize = True
            .Top = 3
            .Left = 5
            .TextAlign = ContentAlignment.MiddleLeft
            .Text = "Ritardo intervento P38 (x10mS)"
        End With
        tabP_PF.Controls.Item(1).Controls.Add(Label_DelaySogliaPF)
        ' Main_Panel is sized to the bottom of the last panel (443 with the heights above), and
        ' the form is made 100 pixels taller than that.
        Main_Panel.Height = Ypos
        Me.Height = Ypos + 100
        Aggiorna_Form()

    End Sub

    ''' <summary>
    ''' Each of these buttons zeroes both members of its pair, which is the state that Aggiorna_Form
    ''' and the OK checks treat as excluded.
    ''' </summary>
    Private Sub Btn_OFF_Attiva_LOW_Click(sender As System.Object, e As System.EventArgs) Handles Btn_OFF_Attiva_LOW.Click
        P_SogliaBassaW_ON = 0
        P_SogliaBassaW_OFF = 0
        Aggiorna_Form()
    End Sub

    Private Sub Btn_OFF_Attiva_HIGH_Click(sender As System.Object, e As System.EventArgs) Handles Btn_OFF_Attiva_HIGH.Click
        P_SogliaAltaW_ON = 0
        P_SogliaAltaW_OFF = 0
        Aggiorna_Form()
    End Sub

    Private Sub Btn_OFF_Reattiva_HIGH_Click(sender As System.Object, e As System.EventArgs) Handles Btn_OFF_Reattiva_HIGH.Click
        P_SogliaAltaQ_ON = 0
        P_SogliaAltaQ_OFF = 0
        Aggiorna_Form()
    End Sub

    Private Sub Btn_OFF_PowerFactor_LOW_Click(sender As System.Object, e As System.EventArgs) Handles Btn_OFF_PowerFactor_LOW.Click
        P_SogliaLowPF_ON = 0
        P_SogliaLowPF_OFF = 0
        Aggiorna_Form()
    End Sub

    ''' <summary>
    ''' Pushes the P_ fields into the controls. For each pair it first sets the button to Coral
    ''' "Soglia esclusa" when both values are 0, or to GreenYellow "Esclude soglia" with the boxes
    ''' enabled otherwise. It then forces the order between ON and OFF and writes the texts. Every
    ''' accepted edit and every exclude button ends here, so the clamps run after each change.
    ''' </summary>
    Private Sub Aggiorna_Form()

        If (P_SogliaBassaW_ON = 0) And (P_SogliaBassaW_OFF = 0) Then
            Btn_OFF_Attiva_LOW.Text = "Soglia esclusa"
            Btn_OFF_Attiva_LOW.BackColor = Color.Coral
        Else
            Btn_OFF_Attiva_LOW.Text = "Esclude soglia"
            Btn_OFF_Attiva_LOW.BackColor = Color.GreenYellow
            TB_SogliaBassaW_ON.Enabled = True
            TB_SogliaBassaW_OFF.Enabled = True
        End If

        If (P_SogliaAltaW_ON = 0) And (P_SogliaAltaW_OFF = 0) Then
            Btn_OFF_Attiva_HIGH.Text = "Soglia esclusa"
            Btn_OFF_Attiva_HIGH.BackColor = Color.Coral
        Else
            Btn_OFF_Attiva_HIGH.Text = "Esclude soglia"
            Btn_OFF_Attiva_HIGH.BackColor = Color.GreenYellow
            TB_SogliaAltaW_ON.Enabled = True
            TB_SogliaAltaW_OFF.Enabled = True
        End If
        ' The clamps change stored values without any message: low ON 50 with low OFF 40 becomes
        ' 40, and high ON 300 with high OFF 350 becomes 350. They run after the button state above
        ' has been decided.
        If (P_SogliaBassaW_ON > P_SogliaBassaW_OFF) Then P_SogliaBassaW_ON = P_SogliaBassaW_OFF
        If (P_SogliaAltaW_ON < P_SogliaAltaW_OFF) Then P_SogliaAltaW_ON = P_SogliaAltaW_OFF

        ' The Integer fields are converted implicitly to String for the text boxes.
        TB_SogliaAltaW_ON.Text = P_SogliaAltaW_ON
        TB_SogliaAltaW_OFF.Text = P_SogliaAltaW_OFF
        TB_SogliaBassaW_ON.Text = P_SogliaBassaW_ON
        TB_SogliaBassaW_OFF.Text = P_SogliaBassaW_OFF
        TB_DelaySogliaW.Text = P_DelaySogliaW


        If (P_SogliaAltaQ_ON = 0) And (P_SogliaAltaQ_OFF = 0) Then
            Btn_OFF_Reattiva_HIGH.Text = "Soglia esclusa"
            Btn_OFF_Reattiva_HIGH.BackColor = Color.Coral
        Else
            Btn_OFF_Reattiva_HIGH.Text = "Esclude soglia"
            Btn_OFF_Reattiva_HIGH.BackColor = Color.GreenYellow
            TB_SogliaAltaQ_ON.Enabled = True
            TB_SogliaAltaQ_OFF.Enabled = True
        End If

        ' Reactive ON is raised to OFF, like the active high pair.
        If (P_SogliaAltaQ_ON < P_SogliaAltaQ_OFF) Then P_SogliaAltaQ_ON = P_SogliaAltaQ_OFF

        TB_SogliaAltaQ_ON.Text = P_SogliaAltaQ_ON
        TB_SogliaAltaQ_OFF.Text = P_SogliaAltaQ_OFF
        TB_DelaySogliaQ.Text = P_DelaySogliaQ

        If (P_SogliaLowPF_ON = 0) And (P_SogliaLowPF_OFF = 0) Then
            Btn_OFF_PowerFactor_LOW.Text = "Soglia esclusa"
            Btn_OFF_PowerFactor_LOW.BackColor = Color.Coral
        Else
            Btn_OFF_PowerFactor_LOW.Text = "Esclude soglia"
            Btn_OFF_PowerFactor_LOW.BackColor = Color.GreenYellow
            TB_SogliaBassoPF_ON.Enabled = True
            TB_SogliaBassoPF_OFF.Enabled = True
        End If
        ' Power factor ON is lowered to OFF, like the active low pair.
        If (P_SogliaLowPF_ON > P_SogliaLowPF_OFF) Then P_SogliaLowPF_ON = P_SogliaLowPF_OFF

        TB_SogliaBassoPF_ON.Text = P_SogliaLowPF_ON
        TB_SogliaBassoPF_OFF.Text = P_SogliaLowPF_OFF
        TB_DelaySogliaPF.Text = P_DelaySogliaPF

    End Sub

    ''' <summary>
    ''' Centres a control inside its parent's client area, so Parent must already be set. For a
    ''' 300x24 cell and a 100x20 box: Left = 150 - 50 = 100, Top = 12 - 10 = 2.
    ''' </summary>
    Private Sub centra(ByRef control As Control)
        Dim middle_X As Double = control.Parent.ClientSize.Width / 2
        Dim middle_Y As Double = control.Parent.ClientSize.Height / 2

        Dim half_Width As Double = control.Width / 2
        Dim half_Height As Double = control.Height / 2

        control.Left = middle_X - half_Width
        control.Top = middle_Y - half_Height
    End Sub

    ''' <summary>
    ''' Returns True only when min &lt;= valore &lt;= max, with both bounds inclusive. Otherwise it
    ''' shows the limits in an error box and returns False, and the caller puts the old value back
    ''' in the text box. With min 0 and max 100, 100 passes and 101 fails.
    ''' </summary>
    Private Function Check_Max_Min(ByVal valore As Integer, ByVal max As Integer, ByVal min As Integer) As Boolean

        Check_Max_Min = False

        If (valore > max) Or (valore < min) Then
            MsgBox("Valore oltre il limite (min=" & min & ", max=" & max & "). Annullato.", MsgBoxStyle.Critical)
        Else
            Check_Max_Min = True
        End If

    End Function

    Private Sub TB_Input_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'se (solo se )Input Char è ammesso
        e.KeyChar = Funzioni_Device.ImmissioneTesto_DecUnsigned(e.KeyChar)

        'l'evento KeyPress viene sollevato quando si tocca un tasto sulla tastiera, quando il controllo è "concentrato". Per chi usa VB6, questo evento è sostanzialmente equivalente a VB6.
        If e.KeyChar = Chr(13) Then 'enter
            ' Enter moves focus to the next tab stop, and leaving the box raises its Validated
            ' event, so Enter commits an entry just as Tab or a click elsewhere does.
            Me.SelectNextControl(DirectCast(Me.ActiveControl, Control), True, True, True, True)
        End If

    End Sub

    ''' <summary>
    ''' Checks a new low ON (P31); empty text counts as 0. Zero excludes the whole low pair. Any
    ''' other value must not exceed P28 or P29 when those are nonzero, must not exceed P30 in any
    ''' case, and must lie within the limits. Every rejection restores the previous value in the
    ''' box. With P28=500, P29=400, P30=200, entering 250 fails on P30.
    ''' </summary>
    Private Sub TB_SogliaBassaW_ON_Validated(sender As Object, e As System.EventArgs) Handles TB_SogliaBassaW_ON.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        ' The text is converted to Integer implicitly by this assignment.
        value_T = sender.text

        ' Zero in either box of a pair excludes the pair, and it is accepted without the range
        ' check.
        If value_T = 0 Then
            P_SogliaBassaW_ON = 0
            P_SogliaBassaW_OFF = 0
            Aggiorna_Form()
            Exit Sub
        End If

        ' Rejections exit before Aggiorna_Form, so the clamps do not run and the field keeps its
        ' prior value.
        If (value_T > P_SogliaAltaW_ON) And (P_SogliaAltaW_ON > 0) Then
            sender.text = P_SogliaBassaW_ON
            MsgBox("Annullato. Valore Errato (oltre P28).", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf (value_T > P_SogliaAltaW_OFF) And (P_SogliaAltaW_OFF > 0) Then
            sender.text = P_SogliaBassaW_ON
            MsgBox("Annullato. Valore Errato (oltre P29).", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf (value_T > P_SogliaBassaW_OFF) Then
            sender.text = P_SogliaBassaW_ON
            MsgBox("Annullato. Valore Errato (oltre P30).", MsgBoxStyle.Critical)
            Exit Sub
        Else
            If Check_Max_Min(value_T, Max_WL_ON, Min_WL_ON) = True Then
                P_SogliaBassaW_ON = value_T
            Else
                sender.text = P_SogliaBassaW_ON
            End If
        End If

        Aggiorna_Form()

    End Sub

    ''' <summary>
    ''' Checks a new low OFF (P30). It must not exceed P28 or P29 when those are nonzero, must not
    ''' fall below P31, and must lie within the limits. With P31=100, entering 80 is refused, and
    ''' 150 is accepted if the limits allow it.
    ''' </summary>
    Private Sub TB_SogliaBassaW_OFF_Validated(sender As Object, e As System.EventArgs) Handles TB_SogliaBassaW_OFF.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        value_T = sender.text

        If value_T = 0 Then
            P_SogliaBassaW_ON = 0
            P_SogliaBassaW_OFF = 0
            Aggiorna_Form()
            Exit Sub
        End If

        If (value_T > P_SogliaAltaW_ON) And (P_SogliaAltaW_ON > 0) Then
            sender.text = P_SogliaBassaW_OFF
            MsgBox("Annullato. Valore Errato (oltre P28).", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf (value_T > P_SogliaAltaW_OFF) And (P_SogliaAltaW_OFF > 0) Then
            sender.text = P_SogliaBassaW_OFF
            MsgBox("Annullato. Valore Errato (oltre P29).", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf (value_T < P_SogliaBassaW_ON) Then
            sender.text = P_SogliaBassaW_OFF
            MsgBox("Annullato. Valore Errato (sotto P31).", MsgBoxStyle.Critical)
            Exit Sub
        Else
            If Check_Max_Min(value_T, Max_WL_OFF, Min_WL_OFF) = True Then
                P_SogliaBassaW_OFF = value_T
            Else
                sender.text = P_SogliaBassaW_OFF
            End If
        End If

        Aggiorna_Form()

    End Sub

    ''' <summary>
    ''' Checks a new high OFF (P29). It must not exceed P28, even when P28 is 0, and must not fall
    ''' below P30 or P31 when those are nonzero. Because the P28 test is unconditional, once the
    ''' high pair is excluded, any nonzero P29 is refused until P28 has been entered first.
    ''' </summary>
    Private Sub TB_SogliaAltaW_OFF_Validated(sender As Object, e As System.EventArgs) Handles TB_SogliaAltaW_OFF.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        value_T = sender.text

        If value_T = 0 Then
            P_SogliaAltaW_ON = 0
            P_SogliaAltaW_OFF = 0
            Aggiorna_Form()
            Exit Sub
        End If

        If (value_T > P_SogliaAltaW_ON) Then
            sender.text = P_SogliaAltaW_OFF
            MsgBox("Annullato. Valore Errato (oltre P28).", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf (value_T < P_SogliaBassaW_OFF) And (P_SogliaBassaW_OFF > 0) Then
            sender.text = P_SogliaAltaW_OFF
            MsgBox("Annullato. Valore Errato (sotto P30).", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf (value_T < P_SogliaBassaW_ON) And (P_SogliaBassaW_ON > 0) Then
            sender.text = P_SogliaAltaW_OFF
            MsgBox("Annullato. Valore Errato (sotto P31).", MsgBoxStyle.Critical)
            Exit Sub
        Else
            If Check_Max_Min(value_T, Max_WH_OFF, Min_WH_OFF) = True Then
                P_SogliaAltaW_OFF = value_T
            Else
                sender.text = P_SogliaAltaW_OFF
            End If
        End If

        Aggiorna_Form()

    End Sub

    ''' <summary>
    ''' Checks a new high ON (P28). It must be at least P29, and at least P30 and P31 when those are
    ''' nonzero. After an exclusion P29 is 0, so any positive P28 within the other bounds passes;
    ''' this is how the high pair is brought back.
    ''' </summary>
    Private Sub TB_SogliaAltaW_ON_Validated(sender As Object, e As System.EventArgs) Handles TB_SogliaAltaW_ON.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        value_T = sender.text

        If value_T = 0 Then
            P_SogliaAltaW_ON = 0
            P_SogliaAltaW_OFF = 0
            Aggiorna_Form()
            Exit Sub
        End If

        If (value_T < P_SogliaAltaW_OFF) Then
            sender.text = P_SogliaAltaW_ON
            MsgBox("Annullato. Valore Errato (sotto P29).", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf (value_T < P_SogliaBassaW_OFF) And (P_SogliaBassaW_OFF > 0) Then
            sender.text = P_SogliaAltaW_ON
            MsgBox("Annullato. Valore Errato (sotto P30).", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf (value_T < P_SogliaBassaW_ON) And (P_SogliaBassaW_ON > 0) Then
            sender.text = P_SogliaAltaW_ON
            MsgBox("Annullato. Valore Errato (sotto P31).", MsgBoxStyle.Critical)
            Exit Sub
        Else
            If Check_Max_Min(value_T, Max_WH_ON, Min_WH_ON) = True Then
                P_SogliaAltaW_ON = value_T
            Else
                sender.text = P_SogliaAltaW_ON
            End If
        End If

        Aggiorna_Form()

    End Sub

    ''' <summary>
    ''' The delay has no ordering rule, only the limits. Empty text becomes 0, which passes only if
    ''' Min_DelayW is 0 or less.
    ''' </summary>
    Private Sub TB_DelaySogliaW_Validated(sender As Object, e As System.EventArgs) Handles TB_DelaySogliaW.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        value_T = sender.text

        If Check_Max_Min(value_T, Max_DelayW, Min_DelayW) = True Then
            P_DelaySogliaW = value_T
        Else
            sender.text = P_DelaySogliaW
        End If
        Aggiorna_Form()

    End Sub

    ''' <summary>
    ''' Checks a new reactive OFF (P34): it must not exceed P33, so after an exclusion P33 has to be
    ''' entered first.
    ''' </summary>
    Private Sub TB_SogliaAltaQ_OFF_Validated(sender As Object, e As System.EventArgs) Handles TB_SogliaAltaQ_OFF.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        value_T = sender.text

        If value_T = 0 Then
            P_SogliaAltaQ_ON = 0
            P_SogliaAltaQ_OFF = 0
            Aggiorna_Form()
            Exit Sub
        End If

        ' A refused entry shows the message and skips Aggiorna_Form, leaving P_SogliaAltaQ_OFF
        ' unchanged.
        If (value_T > P_SogliaAltaQ_ON) Then
            sender.text = P_SogliaAltaQ_OFF
            MsgBox("Annullato. Valore Errato (oltre P33).", MsgBoxStyle.Critical)
            Exit Sub
        Else
            If Check_Max_Min(value_T, Max_QH_OFF, Min_QH_OFF) = True Then
                P_SogliaAltaQ_OFF = value_T
            Else
                sender.text = P_SogliaAltaQ_OFF
            End If
        End If

        Aggiorna_Form()

    End Sub

    ''' <summary>
    ''' Checks a new reactive ON (P33): it must be at least P34, then within the limits; zero
    ''' excludes the pair.
    ''' </summary>
    Private Sub TB_SogliaAltaQ_ON_Validated(sender As Object, e As System.EventArgs) Handles TB_SogliaAltaQ_ON.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        value_T = sender.text

        If value_T = 0 Then
            P_SogliaAltaQ_ON = 0
            P_SogliaAltaQ_OFF = 0
            Aggiorna_Form()
            Exit Sub
        End If

        If (value_T < P_SogliaAltaQ_OFF) Then
            sender.text = P_SogliaAltaQ_ON
            MsgBox("Annullato. Valore Errato (sotto P34).", MsgBoxStyle.Critical)
            Exit Sub
        Else
            If Check_Max_Min(value_T, Max_QH_ON, Min_QH_ON) = True Then
                P_SogliaAltaQ_ON = value_T
            Else
                sender.text = P_SogliaAltaQ_ON
            End If
        End If

        Aggiorna_Form()

    End Sub

    ''' <summary>
    ''' Same rules as the active power delay, using the reactive limits.
    ''' </summary>
    Private Sub TB_DelaySogliaQ_Validated(sender As Object, e As System.EventArgs) Handles TB_DelaySogliaQ.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        value_T = sender.text

        If Check_Max_Min(value_T, Max_DelayQ, Min_DelayQ) = True Then
            P_DelaySogliaQ = value_T
        Else
            sender.text = P_DelaySogliaQ
        End If
        Aggiorna_Form()

    End Sub


    ''' <summary>
    ''' Checks a new power factor ON (P37). It must not exceed P36, with no nonzero exemption, so
    ''' after an exclusion P36 has to be entered before P37.
    ''' </summary>
    Private Sub TB_SogliaBassoPF_ON_Validated(sender As Object, e As System.EventArgs) Handles TB_SogliaBassoPF_ON.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        value_T = sender.text

        If value_T = 0 Then
            P_SogliaLowPF_ON = 0
            P_SogliaLowPF_OFF = 0
            Aggiorna_Form()
            Exit Sub
        End If

        If (value_T > P_SogliaLowPF_OFF) Then
            sender.text = P_SogliaLowPF_ON
            MsgBox("Annullato. Valore Errato (oltre P36).", MsgBoxStyle.Critical)
            Exit Sub
        Else
            If Check_Max_Min(value_T, Max_PFL_ON, Min_PFL_ON) = True Then
                P_SogliaLowPF_ON = value_T
            Else
                sender.text = P_SogliaLowPF_ON
            End If
        End If

        Aggiorna_Form()

    End Sub

    ''' <summary>
    ''' Checks a new power factor OFF (P36): it must be at least P37, then within the limits; zero
    ''' excludes the pair.
    ''' </summary>
    Private Sub TB_SogliaBassoPF_OFF_Validated(sender As Object, e As System.EventArgs) Handles TB_SogliaBassoPF_OFF.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        value_T = sender.text

        If value_T = 0 Then
            P_SogliaLowPF_ON = 0
            P_SogliaLowPF_OFF = 0
            Aggiorna_Form()
            Exit Sub
        End If

        If (value_T < P_SogliaLowPF_ON) Then
            sender.text = P_SogliaLowPF_OFF
            MsgBox("Annullato. Valore Errato (sotto P37).", MsgBoxStyle.Critical)
            Exit Sub
        Else
            If Check_Max_Min(value_T, Max_PFL_OFF, Min_PFL_OFF) = True Then
                P_SogliaLowPF_OFF = value_T
            Else
                sender.text = P_SogliaLowPF_OFF
            End If
        End If

        Aggiorna_Form()

    End Sub

    ''' <summary>
    ''' Same rules as the other delays, using the power factor limits.
    ''' </summary>
    Private Sub TB_DelaySogliaPF_Validated(sender As Object, e As System.EventArgs) Handles TB_DelaySogliaPF.Validated
        Dim value_T As Integer

        If sender.text = "" Then sender.text = "0"
        value_T = sender.text

        If Check_Max_Min(value_T, Max_DelayPF, Min_DelayPF) = True Then
            P_DelaySogliaPF = value_T
        Else
            sender.text = P_DelaySogliaPF
        End If
        Aggiorna_Form()

    End Sub


    ''' <summary>
    ''' Form_PicSoglie is shown while the pointer is over the label and closed when the pointer
    ''' leaves it.
    ''' </summary>
    Private Sub Label_ShowGrafico_MouseEnter(sender As Object, e As System.EventArgs) Handles Label_ShowGrafico.MouseEnter
        Form_PicSoglie.Show()
    End Sub

    Private Sub Label_ShowGrafico_MouseLeave(sender As Object, e As System.EventArgs) Handles Label_ShowGrafico.MouseLeave
        Form_PicSoglie.Close()
    End Sub
End Class
