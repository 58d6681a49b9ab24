' Lets the user pick one of eight functions for each of three output relays, and draws for each
' relay a strip showing where it is on, off or unchanged. On Load, SetControls rebuilds Main_Panel
' with a title and three relay panels. It preselects each combo from the application parameter
' keyed SelModeRel1 to SelModeRel3 inside the HW_Parameters_Group named by GruppoFunzioni.
' Aggiorna_StatoRele redraws one relay after its panel is built and again whenever that relay's
' combo changes. It copies the combo index into Valore_Fun_Rele, rewrites the description and
' threshold labels, and rebuilds the strip. Controls are found only by the name suffix and tag
' suffix, so those names must stay in step across both methods.
Option Explicit On
Imports System.Windows.Forms.Form
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Every control inside Main_Panel is created at run time by SetControls. Aggiorna_StatoRele finds
''' the relay panels again by name, so both methods depend on the same naming scheme.
''' </summary>
Public Class Dialog_SetOutput

    ''' <summary>
    ''' Must hold a GroupName from HW_Parameters_Group before the form loads, because SetControls
    ''' reads it only then. If no group matches, every combo starts with no selection.
    ''' </summary>
    Public GruppoFunzioni As String
    ''' <summary>
    ''' Indexes 1 to 3 get each relay's combo SelectedIndex on every refresh, and index 0 is never
    ''' written here. A relay whose combo has nothing selected stores -1.
    ''' </summary>
    Public Valore_Fun_Rele(3) As Integer
    ''' <summary>
    ''' The change handler's Handles clause names this field. The generated combos reach that
    ''' handler through the AddHandler call in SetControls.
    ''' </summary>
    Private WithEvents Combo_SelFun_Rele As ComboBox
    Dim Label_Selezione As Label

    ''' <summary>
    ''' Only sets the result and closes. The chosen functions remain in Valore_Fun_Rele for reading
    ''' after the dialog returns.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Valore_Fun_Rele keeps whatever the last refresh stored, so only DialogResult distinguishes
    ''' OK from Cancel.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The layout is built at Load rather than at construction. As a result, a GruppoFunzioni value
    ''' assigned to the instance before showing it is the one the parameter lookup sees.
    ''' </summary>
    Private Sub Dialog_SetOutput_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call SetControls()
    End Sub

    ''' <summary>
    ''' Builds the whole dialog content top to bottom. Row_Area fixes a 15-pixel side margin, and
    ''' its Y of 10 is reused as the vertical gap and as the inner top offset. After each relay
    ''' panel is added, its strip is drawn at once. Finally Main_Panel and the form are sized to the
    ''' stacked rows.
    ''' </summary>
    Private Sub SetControls()

        'Inizializzazione variabili
        Dim Row_Area As New Rectangle(15, 10, Me.ClientSize.Width - 30, 1)
        ' Clearing first means a repeated call rebuilds the rows instead of stacking duplicates.
        ' Aggiorna_StatoRele acts on the first panel whose name matches, so duplicates would leave
        ' stale copies undrawn.
        Main_Panel.Controls.Clear()

        Dim Label_Titolo As New Label
        With Label_Titolo
            .Name = "Label_Titolo"
            .Top = Row_Area.Y
            .Left = Row_Area.X
            .Width = Row_Area.Width
            .Height = 28
            .BackColor = Color.GreenYellow
            .Font = New Font("Courier New", 10, FontStyle.Bold)
            .Text = "Funzioni dei relè di uscita"
            .TextAlign = ContentAlignment.MiddleCenter
            .BorderStyle = BorderStyle.Fixed3D
        End With
        Main_Panel.Controls.Add(Label_Titolo)
        ' Row tracks the running bottom edge in Main_Panel coordinates. With the 28-pixel title
        ' placed at top 10, Row starts at 38.
        Dim Row As Integer = Label_Titolo.Bottom
        For i As Integer = 1 To 3
            Dim Pann_Rele As New Panel
            With Pann_Rele
                .Name = "Pann_Rele_" & i
                .Tag = "RELE_" & i
                ' Each relay panel sits one 10-pixel gap below the previous row and is 120 high.
                ' The tops come out at 48, 178 and 308, and Row ends at 428.
                .Top = Row + Row_Area.Y
                .Height = 120
                Row = .Top + .Height
                .Left = Row_Area.X
                .Width = Row_Area.Width
                .BorderStyle = BorderStyle.Fixed3D


                If i = 1 Then
                    .BackColor = Color.LightCyan
                ElseIf i = 2 Then
                    .BackColor = Color.LemonChiffon
                ElseIf i = 3 Then
                    .BackColor = Color.MistyRose
                End If
            End With

            ' The caption keeps the default label size, and its right edge sets where the combo
            ' begins. Its top of 10 is relative to the relay panel, not to Main_Panel.
            Dim Label_Combo As New Label
            With Label_Combo
                .Name = "Label_Combo_" & i
                .Tag = "RELE_" & i
                .Text = "Funzione Relè " & i
                .Top = Row_Area.Y
                .Left = 5
                .TextAlign = ContentAlignment.MiddleLeft
                .BorderStyle = BorderStyle.Fixed3D
            End With
            Pann_Rele.Controls.Add(Label_Combo)

            Dim Combo_Sel As New ComboBox
            With Combo_Sel
                .Name = "Combo_Sel_" & i
                ' The tag ends in the relay digit. The change handler looks only at that final
                ' character to decide which relay to refresh.
                .Tag = "RELE_" & i
                .DropDownStyle = ComboBoxStyle.DropDownList

                ' An item's position is its value. The index equals the number stored in the
                ' parameter's CurVal and the Case values in Aggiorna_StatoRele, so reordering or
                ' inserting items would shift all three.
                .Items.Add("0 - Disabilitato")
                .Items.Add("1 - Sopra alta Potenza Attiva")
                .Items.Add("2 - Potenza Attiva OK")
                .Items.Add("3 - Sotto bassa Potenza Attiva")
                .Items.Add("4 - Sopra alta Potenza Reattiva")
                .Items.Add("5 - Potenza Reattiva OK")
                .Items.Add("6 - Sotto basso Fattore di Potenza")
                .Items.Add("7 - Fattore di Potenza OK")
                .Top = Row_Area.Y
                .Left = Label_Combo.Right
                ' Stretches the combo from the caption's right edge to 5 pixels short of the
                ' panel's right side.
                .Width = Row_Area.Width - .Left - 5
                ' Scans every group whose name equals GruppoFunzioni. Within such a group it looks
                ' for the parameter whose key is SelModeRel plus the relay number. The Exit For
                ' below leaves only the inner loop, so if several groups match, the last one
                ' containing the key decides the selection.
                For executed As Integer = 0 To CType(_MAIN_Application.HW_Parameters_Group.Count - 1, Integer)
                    If _MAIN_Application.HW_Parameters_Group(executed).GroupName = GruppoFunzioni Then
                        For indexParam As Integer = 0 To CType(_MAIN_Application.HW_Parameters_Group(executed).Index.Count - 1, Integer)
                            If _MAIN_Application.Application_Parameters(_MAIN_Application.HW_Parameters_Group(executed).Index(indexParam)).Key = "SelModeRel" & CType(i, String) Then
                                ' CurVal is converted to an index into Items, so it must lie
                                ' between 0 and 7 or Items throws. If the key is never found,
                                ' SelectedIndex stays at -1.
                                .SelectedItem = .Items(CType(_MAIN_Application.Application_Parameters(_MAIN_Application.HW_Parameters_Group(executed).Index(indexParam)).CurVal, Integer))
                                Exit For
                            End If
                        Next
                    End If
                Next
            End With

            ' Attached only after the preselection above. That way setting SelectedItem triggers
            ' no refresh while this panel is still outside Main_Panel, where Aggiorna_StatoRele
            ' could not find it.
            AddHandler Combo_Sel.SelectedIndexChanged, AddressOf Combo_SelFun_Rele_SelectedIndexChanged
            Pann_Rele.Controls.Add(Combo_Sel)

            Dim Label_Sel As New Label
            With Label_Sel
                .Name = "Label_Selezione_" & i
                .Tag = "RELE_" & i
                .AutoSize = False
                .Font = New Font("Courier New", 12, FontStyle.Bold)
                ' This digit remains visible only when the combo has nothing selected. For
                ' selections 0 to 7, Aggiorna_StatoRele replaces it with a description.
                .Text = "" & i
                ' Stacked directly under the caption and spanning the panel width minus 5 pixels
                ' on each side, the same span as the strip below it.
                .Top = Label_Combo.Bottom
                .Left = 5
                .Width = Row_Area.Width - 10
                .TextAlign = ContentAlignment.MiddleCenter
                .BorderStyle = BorderStyle.Fixed3D
            End With
            Pann_Rele.Controls.Add(Label_Sel)

            ' Holds the coloured strip. Aggiorna_StatoRele disposes its children and resets its
            ' columns on every refresh, so only the position and size set here persist.
            Dim TabPanel_Sel As New TableLayoutPanel
            With TabPanel_Sel
                .Name = "TabPanel_Sel_" & i
                .Tag = "RELE_" & i
                .ColumnCount = 1
                .RowCount = 1
                .CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
                .Top = Label_Sel.Bottom
                .Left = 5
                ' The 25-pixel height is the parent height that centra uses when centring the ON,
                ' OFF and Non Cambia labels.
                .Height = 25
                .Width = Row_Area.Width - 10
            End With
            Pann_Rele.Controls.Add(TabPanel_Sel)

            Dim Labelp1 As New Label
            With Labelp1
                .Name = "LabelP1_" & i
                .Tag = "RELE_" & i
                ' PPP shows only while nothing is selected. Every Case 0 to 7 in
                ' Aggiorna_StatoRele overwrites it, with an empty text where the layout has no
                ' boundary at this position.
                .Text = "PPP"
                .TextAlign = ContentAlignment.MiddleCenter
                .Top = TabPanel_Sel.Bottom
                ' Centres the label under the first of the four boundaries that split the strip
                ' into fifths. For a strip 500 wide and a label of width w, the centre lands at x
                ' = 5 + 100 = 105, and the next three labels at 205, 305 and 405.
                .Left = 5 + TabPanel_Sel.Width / 5 - .Width / 2
            End With
            Pann_Rele.Controls.Add(Labelp1)


            Dim Labelp2 As New Label
            With Labelp2
                .Name = "LabelP2_" & i
                .Tag = "RELE_" & i
                .Text = "PPP"
                .TextAlign = ContentAlignment.MiddleCenter
                .Top = TabPanel_Sel.Bottom
                ' Same formula for the second fifth boundary. The Double result is converted to an
                ' integer pixel position.
                .Left = 5 + 2 * (TabPanel_Sel.Width / 5) - .Width / 2
            End With
            Pann_Rele.Controls.Add(Labelp2)

            Dim Labelp3 As New Label
            With Labelp3
                .Name = "LabelP3_" & i
                .Tag = "RELE_" & i
                .Text = "PPP"
                .TextAlign = ContentAlignment.MiddleCenter
                .Top = TabPanel_Sel.Bottom
                ' Third fifth boundary. In the three-column layouts of Cases 4 and 5, the first
                ' column spans three fifths and ends exactly here.
                .Left = 5 + 3 * (TabPanel_Sel.Width / 5) - .Width / 2
            End With
            Pann_Rele.Controls.Add(Labelp3)

            Dim Labelp4 As New Label
            With Labelp4
                .Name = "LabelP4_" & i
                .Tag = "RELE_" & i
                .Text = "PPP"
                .TextAlign = ContentAlignment.MiddleCenter
                .Top = TabPanel_Sel.Bottom
                ' Fourth fifth boundary, which is also the edge between the last two columns of
                ' Cases 4 and 5.
                .Left = 5 + 4 * (TabPanel_Sel.Width / 5) - .Width / 2
            End With
            Pann_Rele.Controls.Add(Labelp4)

            ' Must be added to Main_Panel before Aggiorna_StatoRele runs, because that method
            ' locates the panel only by scanning Main_Panel.Controls by name.
            Main_Panel.Controls.Add(Pann_Rele)
            Call Aggiorna_StatoRele(i)
        Next

        ' Row is now the bottom of the third relay panel, 428 with the sizes above. The form
        ' height therefore becomes 528.
        Main_Panel.Height = Row
        Me.Height = Row + 100


    End Sub
    ''' <summary>
    ''' Redraws one relay from its combo's current index in three passes over its panel's children:
    ''' read the index, relabel, then rebuild the strip. The parameter is a String, so callers
    ''' passing 1 to 3 as integers get "1" to "3", and these are matched against the name suffixes.
    ''' </summary>
    Private Sub Aggiorna_StatoRele(ByVal NumeroRele As String) ' <=3

        Dim currentControl As Object
        Dim currentRele As Object
        Dim currentCombo As ComboBox
        Dim currentTable As Object
        Dim LabelNome As Object

        ' Late-bound calls such as .name and .controls on Object work only because strict type
        ' checking is off.
        For Each currentControl In Main_Panel.Controls
            If TypeOf currentControl Is Panel Then
                If currentControl.name = "Pann_Rele_" & NumeroRele Then
                    Dim Stato As Integer = 0
                    ' The first pass has to finish before the others, since both later passes
                    ' switch on Stato.
                    For Each currentRele In currentControl.controls
                        If TypeOf currentRele Is ComboBox Then
                            currentCombo = CType(currentRele, ComboBox)
                            ' SelectedIndex is -1 when nothing is selected. No Case below matches
                            ' -1, so the labels keep their earlier text and the strip is left
                            ' empty.
                            Stato = currentRele.SelectedIndex
                            ' The string relay number is converted implicitly to an array index,
                            ' for example "2" to 2. Numbers above 3 would exceed the bounds of
                            ' Valore_Fun_Rele.
                            Valore_Fun_Rele(NumeroRele) = Stato
                        End If
                    Next

                    ' The second pass rewrites the description and the four boundary labels. Which
                    ' boundaries get a parameter name follows the column layout that the third
                    ' pass builds for the same Stato.
                    For Each currentRele In currentControl.controls
                        If TypeOf currentRele Is Label Then
                            LabelNome = currentRele
                            If currentRele.name = "Label_Selezione_" & NumeroRele Then
                                ' The description spells out the condition that the strip draws,
                                ' with the parameter names shown under its boundaries.
                                Select Case Stato ' aggiorna solo il pannello interno
                                    Case 0
                                        LabelNome.text = "RELE' OFF"
                                    Case 1
                                        LabelNome.text = "RELE' ON SE POTENZA ATTIVA > P28"
                                    Case 2
                                        LabelNome.text = "RELE' ON SE POTENZA ATTIVA TRA P29 e P30"
                                    Case 3
                                        LabelNome.text = "RELE' ON SE POTENZA ATTIVA < P31"
                                    Case 4
                                        LabelNome.text = "RELE' ON SE POTENZA REATTIVA > P33"
                                    Case 5
                                        LabelNome.text = "RELE' ON SE POTENZA REATTIVA < P34"
                                    Case 6
                                        LabelNome.text = "RELE' ON SE FATTORE DI POTENZA < P37"
                                    Case 7
                                        LabelNome.text = "RELE' ON SE FATTORE DI POTENZA > P36"
                                End Select
                            End If
                            ' Under the first fifth boundary. Cases 1 to 3 put P31 here, and Cases
                            ' 6 and 7 put P37 here, because their first column is one fifth wide.
                            ' Cases 4 and 5 have no boundary at this point and leave it empty.
                            If currentRele.name = "LabelP1_" & NumeroRele Then
                                Select Case Stato ' aggiorna solo il pannello interno
                                    Case 0
                                        LabelNome.text = ""
                                    Case 1
                                        LabelNome.text = "P31"
                                    Case 2
                                        LabelNome.text = "P31"
                                    Case 3
                                        LabelNome.text = "P31"
                                    Case 4
                                        LabelNome.text = ""
                                    Case 5
                                        LabelNome.text = ""
                                    Case 6
                                        LabelNome.text = "P37"
                                    Case 7
                                        LabelNome.text = "P37"
                                End Select
                            End If
                            ' Under the second fifth boundary. It shows P30 for Cases 1 to 3 and
                            ' P36 for Cases 6 and 7, where the second column ends at two fifths.
                            If currentRele.name = "LabelP2_" & NumeroRele Then
                                Select Case Stato ' aggiorna solo il pannello interno
                                    Case 0
                                        LabelNome.text = ""
                                    Case 1
                                        LabelNome.text = "P30"
                                    Case 2
                                        LabelNome.text = "P30"
                                    Case 3
                                        LabelNome.text = "P30"
                                    Case 4
                                        LabelNome.text = ""
                                    Case 5
                                        LabelNome.text = ""
                                    Case 6
                                        LabelNome.text = "P36"
                                    Case 7
                                        LabelNome.text = "P36"
                                End Select
                            End If
                            ' Under the third fifth boundary. It shows P29 for Cases 1 to 3 and
                            ' P34 for Cases 4 and 5, whose wide first column ends exactly here.
                            If currentRele.name = "LabelP3_" & NumeroRele Then
                                Select Case Stato ' aggiorna solo il pannello interno
                                    Case 0
                                        LabelNome.text = ""
                                    Case 1
                                        LabelNome.text = "P29"
                                    Case 2
                                        LabelNome.text = "P29"
                                    Case 3
                                        LabelNome.text = "P29"
                                    Case 4
                                        LabelNome.text = "P34"
                                    Case 5
                                        LabelNome.text = "P34"
                                    Case 6
                                        LabelNome.text = ""
                                    Case 7
                                        LabelNome.text = ""
                                End Select
                            End If

                            ' Under the fourth fifth boundary. It shows P28 for Cases 1 to 3 and
                            ' P33 for Cases 4 and 5, at the edge between their last two columns.
                            If currentRele.name = "LabelP4_" & NumeroRele Then
                                Select Case Stato ' aggiorna solo il pannello interno
                                    Case 0
                                        LabelNome.text = ""
                                    Case 1
                                        LabelNome.text = "P28"
                                    Case 2
                                        LabelNome.text = "P28"
                                    Case 3
                                        LabelNome.text = "P28"
                                    Case 4
                                        LabelNome.text = "P33"
                                    Case 5
                                        LabelNome.text = "P33"
                                    Case 6
                                        LabelNome.text = ""
                                    Case 7
                                        LabelNome.text = ""
                                End Select
                            End If
                        End If
                    Next

                    ' The third pass rebuilds the strip from scratch, so switching between
                    ' five-column and three-column layouts leaves no old cells or styles behind.
                    For Each currentRele In currentControl.controls
                        If TypeOf currentRele Is TableLayoutPanel Then
                            currentTable = currentRele
                            ' Disposing a child removes it from its parent's collection, so Count
                            ' shrinks on each pass until the loop ends. Disposing also releases
                            ' the old panels and labels, which Clear would only detach.
                            Do While currentTable.Controls.Count > 0
                                currentTable.Controls.Item(0).Dispose()
                            Loop
                            currentTable.Controls.Clear()
                            ' Old column styles are removed so that the styles added below line up
                            ' with column 0 onward.
                            currentTable.ColumnStyles.Clear()
                            currentTable.Margin = New System.Windows.Forms.Padding(0)

                            ' RowCount stays 1 throughout, so every cell is placed at row 0 of the
                            ' given column.
                            Select Case Stato
                                Case 0
                                    ' A single cell with no column style is added, so the strip
                                    ' shows one OFF area across its full width.
                                    currentTable.ColumnCount = 1
                                    Dim table_0 As Panel
                                    table_0 = New Panel
                                    currentTable.Controls.Add(table_0)
                                    currentTable.SetCellPosition(table_0, New TableLayoutPanelCellPosition(0, 0))
                                    With table_0
                                        .Margin = New Padding(0)
                                        .Top = 0
                                        .Left = 0
                                        .Width = .Parent.ClientSize.Width
                                        .Height = .Parent.ClientSize.Height
                                    End With

                                    Dim lb_0 As Label
                                    lb_0 = New Label() With {.Text = "OFF", .TextAlign = ContentAlignment.MiddleCenter}
                                    table_0.Controls.Add(lb_0)
                                    centra(lb_0)

                                Case 1
                                    currentTable.ColumnCount = 5
                                    ' Five equal absolute columns are used. For a strip 500 wide,
                                    ' each is 500 / 5 = 100, so the cell edges sit under the four
                                    ' boundary labels.
                                    For I1 As Integer = 0 To currentTable.ColumnCount - 1

                                        currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / (currentTable.ColumnCount)))
                                        Dim table As Panel
                                        table = New Panel
                                        currentTable.Controls.Add(table)
                                        currentTable.SetCellPosition(table, New TableLayoutPanelCellPosition(I1, 0))
                                        With table
                                            .Margin = New Padding(0)
                                            .Top = 0
                                            .Left = 0
                                            .Width = .Parent.ClientSize.Width
                                            .Height = .Parent.ClientSize.Height
                                            ' Left to right the cells read OFF, OFF, OFF, Non
                                            ' Cambia, ON. Only column 4, beyond P28, is on, and
                                            ' column 3, between P29 and P28, is marked Non Cambia
                                            ' in bisque.
                                            If I1 = 3 Then
                                                .BackColor = Color.Bisque
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "Non Cambia", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            ElseIf I1 = 4 Then
                                                .BackColor = Color.Red
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "ON", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            Else
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "OFF", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            End If
                                        End With
                                    Next
                                Case 2
                                    currentTable.ColumnCount = 5
                                    For I1 As Integer = 0 To currentTable.ColumnCount - 1

                                        currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / (currentTable.ColumnCount)))
                                        Dim table As Panel
                                        table = New Panel
                                        currentTable.Controls.Add(table)
                                        currentTable.SetCellPosition(table, New TableLayoutPanelCellPosition(I1, 0))
                                        With table
                                            .Margin = New Padding(0)
                                            .Top = 0
                                            .Left = 0
                                            .Width = .Parent.ClientSize.Width
                                            .Height = .Parent.ClientSize.Height
                                            ' Cells read OFF, Non Cambia, ON, Non Cambia, OFF. The
                                            ' red middle column lies between P30 and P29, flanked
                                            ' by unchanged bands.
                                            If I1 = 3 Or I1 = 1 Then
                                                .BackColor = Color.Bisque
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "Non Cambia", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            ElseIf I1 = 2 Then
                                                .BackColor = Color.Red
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "ON", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            Else
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "OFF", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            End If
                                        End With
                                    Next
                                Case 3
                                    currentTable.ColumnCount = 5
                                    For I1 As Integer = 0 To currentTable.ColumnCount - 1

                                        currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / (currentTable.ColumnCount)))
                                        Dim table As Panel
                                        table = New Panel
                                        currentTable.Controls.Add(table)
                                        currentTable.SetCellPosition(table, New TableLayoutPanelCellPosition(I1, 0))
                                        With table
                                            .Margin = New Padding(0)
                                            .Top = 0
                                            .Left = 0
                                            .Width = .Parent.ClientSize.Width
                                            .Height = .Parent.ClientSize.Height
                                            ' Cells read ON, Non Cambia, OFF, OFF, OFF, the mirror
                                            ' of Case 1. Only the leftmost column, before P31, is
                                            ' on.
                                            If I1 = 1 Then
                                                .BackColor = Color.Bisque
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "Non Cambia", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            ElseIf I1 = 0 Then
                                                .BackColor = Color.Red
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "ON", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            Else
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "OFF", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            End If
                                        End With
                                    Next
                                Case 4
                                    currentTable.ColumnCount = 3
                                    ' Three columns with widths of three fifths, one fifth and one
                                    ' fifth. For a 500-wide strip that is 300, 100 and 100,
                                    ' putting the edges at 300 and 400 under LabelP3 and LabelP4.
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 3 * (currentTable.Width / 5)))
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / 5))
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / 5))

                                    For I1 As Integer = 0 To currentTable.ColumnCount - 1

                                        Dim table As Panel
                                        table = New Panel
                                        currentTable.Controls.Add(table)
                                        currentTable.SetCellPosition(table, New TableLayoutPanelCellPosition(I1, 0))
                                        With table
                                            .Margin = New Padding(0)
                                            .Top = 0
                                            .Left = 0
                                            .Width = .Parent.ClientSize.Width
                                            .Height = .Parent.ClientSize.Height
                                            ' Cells read OFF, Non Cambia, ON. The relay is on only
                                            ' in the rightmost fifth, past P33.
                                            If I1 = 1 Then
                                                .BackColor = Color.Bisque
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "Non Cambia", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            ElseIf I1 = 2 Then
                                                .BackColor = Color.Red
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "ON", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            Else
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "OFF", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            End If
                                        End With
                                    Next
                                Case 5
                                    currentTable.ColumnCount = 3
                                    ' Same 3/5, 1/5, 1/5 widths as Case 4, but the colours are
                                    ' reversed.
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 3 * (currentTable.Width / 5)))
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / 5))
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / 5))
                                    For I1 As Integer = 0 To currentTable.ColumnCount - 1

                                        Dim table As Panel
                                        table = New Panel
                                        currentTable.Controls.Add(table)
                                        currentTable.SetCellPosition(table, New TableLayoutPanelCellPosition(I1, 0))
                                        With table
                                            .Margin = New Padding(0)
                                            .Top = 0
                                            .Left = 0
                                            .Width = .Parent.ClientSize.Width
                                            .Height = .Parent.ClientSize.Height
                                            ' Cells read ON, Non Cambia, OFF. The wide left column
                                            ' is on and the band past P33 is off.
                                            If I1 = 1 Then
                                                .BackColor = Color.Bisque
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "Non Cambia", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            ElseIf I1 = 0 Then
                                                .BackColor = Color.Red
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "ON", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            Else
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "OFF", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            End If
                                        End With
                                    Next
                                Case 6
                                    currentTable.ColumnCount = 3
                                    ' Widths reversed relative to Cases 4 and 5: 100, 100 and 300
                                    ' for a 500-wide strip. The edges fall at 100 and 200, under
                                    ' LabelP1 and LabelP2.
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / 5))
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / 5))
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 3 * (currentTable.Width / 5)))

                                    For I1 As Integer = 0 To currentTable.ColumnCount - 1
                                        Dim table As Panel
                                        table = New Panel
                                        currentTable.Controls.Add(table)
                                        currentTable.SetCellPosition(table, New TableLayoutPanelCellPosition(I1, 0))
                                        With table
                                            .Margin = New Padding(0)
                                            .Top = 0
                                            .Left = 0
                                            .Width = .Parent.ClientSize.Width
                                            .Height = .Parent.ClientSize.Height
                                            ' Cells read ON, Non Cambia, OFF. Only the first
                                            ' fifth, before P37, is on.
                                            If I1 = 1 Then
                                                .BackColor = Color.Bisque
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "Non Cambia", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            ElseIf I1 = 0 Then
                                                .BackColor = Color.Red
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "ON", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            Else
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "OFF", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            End If
                                        End With
                                    Next
                                Case 7
                                    currentTable.ColumnCount = 3
                                    ' Same 1/5, 1/5, 3/5 widths as Case 6.
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / 5))
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, currentTable.Width / 5))
                                    currentTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 3 * (currentTable.Width / 5)))

                                    For I1 As Integer = 0 To currentTable.ColumnCount - 1
                                        Dim table As Panel
                                        table = New Panel
                                        currentTable.Controls.Add(table)
                                        currentTable.SetCellPosition(table, New TableLayoutPanelCellPosition(I1, 0))
                                        With table
                                            .Margin = New Padding(0)
                                            .Top = 0
                                            .Left = 0
                                            .Width = .Parent.ClientSize.Width
                                            .Height = .Parent.ClientSize.Height
                                            ' Cells read OFF, Non Cambia, ON. The wide right
                                            ' column past P36 is on.
                                            If I1 = 1 Then
                                                .BackColor = Color.Bisque
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "Non Cambia", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            ElseIf I1 = 2 Then
                                                .BackColor = Color.Red
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "ON", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            Else
                                                Dim lb As Label
                                                lb = New Label() With {.Text = "OFF", .TextAlign = ContentAlignment.MiddleCenter}
                                                table.Controls.Add(lb)
                                                centra(lb)
                                            End If
                                        End With
                                    Next
                            End Select
                        End If
                    Next
                    ' Only one panel carries this name, so scanning stops once it has been
                    ' handled.
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Places the control so its centre matches the centre of its parent's client area. This is why
    ''' every caller adds the label to a panel before calling it. With a 100 by 25 cell and a 100 by
    ''' 23 label, X is 50 - 50 = 0 and Y is 12.5 - 11.5 = 1.
    ''' </summary>
    Private Sub centra(ByRef control As Control)

        Dim ParentCenterX As Double = control.Parent.ClientSize.Width / 2
        Dim ParentCenterY As Double = control.Parent.ClientSize.Height / 2
        Dim ControlCenterX As Double = control.Width / 2
        Dim ControlCenterY As Double = control.Height / 2
        ' The Double differences are rounded to whole pixels when assigned to Integer.
        Dim X As Integer = ParentCenterX - ControlCenterX
        Dim Y As Integer = ParentCenterY - ControlCenterY
        control.Left = X
        control.Top = Y
    End Sub

    ''' <summary>
    ''' Shared by all three generated combos. The sender's tag tells which relay changed, and only
    ''' that relay is redrawn.
    ''' </summary>
    Private Sub Combo_SelFun_Rele_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Combo_SelFun_Rele.SelectedIndexChanged
        ' Tags are RELE_1 to RELE_3, so exactly one of these three checks matches for any
        ' generated combo.
        If sender.tag.ToString.EndsWith("1") Then Call Aggiorna_StatoRele(1)
        If sender.tag.ToString.EndsWith("2") Then Call Aggiorna_StatoRele(2)
        If sender.tag.ToString.EndsWith("3") Then Call Aggiorna_StatoRele(3)
    End Sub
End Class
