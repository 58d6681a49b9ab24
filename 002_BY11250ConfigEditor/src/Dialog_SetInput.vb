' Dialog that edits the settings of one digital input. Before it is shown, the caller sets
' NumDigitalInput, a 1-based input number. Load calls SetControls, which finds the delay-off,
' delay-on and config parameters linked to that input's function in Application_Parameters by
' comparing each pointer with IDNum. Found positions go into the IndexPar fields. Delay values
' fill the two text boxes, and the config value is spread over the checkboxes of Panel1, one bit
' per checkbox Tag. CB_Function_Input_SelectedIndexChanged rebuilds the same state for a function
' picked by description, while OK and Cancel only set DialogResult and close.
Imports System.Windows.Forms

Public Class Dialog_SetInput

    ''' <summary>
    ''' Must be set before the dialog loads, because SetControls reads
    ''' Application_DigitalInputFunctions(NumDigitalInput - 1), so input 1 is element 0.
    ''' </summary>
    Public NumDigitalInput As Integer                                   'Indice della picture box cliccata
    Public GruppoFunzioni As String                                     'Gruppo funzioni associate (addr bit Di selezionato)
    ''' <summary>
    ''' These stay at -1 while no parameter is linked, either because the pointer is Nothing or
    ''' after "- FREE -" or a fixed K value is chosen.
    ''' </summary>
    Public IndexParDelayOff As Integer = -1                             'Index parametri associati alla fuzioni
    Public IndexParDelayON As Integer = -1                              '                       "
    Public IndexParConfig As Integer = -1                               '                       "

    ''' <summary>
    ''' Only the result is set here; any values the caller needs stay in the text boxes, checkboxes
    ''' and IndexPar fields.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dialog_SetInput_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetControls()
    End Sub

    ''' <summary>
    ''' Each typed character is swapped for whatever ImmissioneTesto_DecUnsigned returns, so the
    ''' input rule for this box lives in that function.
    ''' </summary>
    Private Sub TB_DelayOn_Input_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_DelayOn_Input.KeyPress
        e.KeyChar = ImmissioneTesto_DecUnsigned(e.KeyChar)
    End Sub

    Private Sub TB_DelayOff_Input_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TB_DelayOff_Input.KeyPress
        e.KeyChar = ImmissioneTesto_DecUnsigned(e.KeyChar)
    End Sub

    Private Sub TB_DelayOn_Input_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_DelayOn_Input.Validated
        ' An emptied box is turned back into "0" when focus leaves, so it never stays blank.
        If String.IsNullOrEmpty(sender.text) Then
            sender.text = "0"
        End If
    End Sub

    Private Sub TB_DelayOff_Input_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_DelayOff_Input.Validated
        If String.IsNullOrEmpty(sender.text) Then
            sender.text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Linear scan that returns the position of the first parameter whose IDNum equals Pointer
    ''' after both go through CInt, so "12" and 12 match. It returns -1 when nothing matches or the
    ''' list is empty.
    ''' </summary>
    Private Function FindParIndex(ByVal Pointer As Object) As Integer
        For iPar As Integer = 0 To Application_Parameters.Count - 1
            If CInt(Application_Parameters(iPar).IDNum) = CInt(Pointer) Then
                Return iPar
            End If
        Next
        Return -1
    End Function

    Private Sub SetControls()
        ' NumDigitalInput counts from 1, hence the -1. Here the pointer is matched against IDNum
        ' to find the index into Application_Parameters.
        If Application_DigitalInputFunctions(NumDigitalInput - 1).DelayOff_Pointer IsNot Nothing Then
            ' The box is enabled only when the function has a linked parameter; otherwise it keeps
            ' the state it had at load.
            IndexParDelayOff = FindParIndex(Application_DigitalInputFunctions(NumDigitalInput - 1).DelayOff_Pointer)
            TB_DelayOff_Input.Enabled = True
            TB_DelayOff_Input.Text = Application_Parameters(IndexParDelayOff).CurVal
        End If

        If Application_DigitalInputFunctions(NumDigitalInput - 1).DelayOn_Pointer IsNot Nothing Then
            IndexParDelayON = FindParIndex(Application_DigitalInputFunctions(NumDigitalInput - 1).DelayOn_Pointer)
            TB_DelayOn_Input.Enabled = True
            TB_DelayOn_Input.Text = Application_Parameters(IndexParDelayON).CurVal
        End If

        If Application_DigitalInputFunctions(NumDigitalInput - 1).Config_Pointer IsNot Nothing Then
            IndexParConfig = FindParIndex(Application_DigitalInputFunctions(NumDigitalInput - 1).Config_Pointer)
            Dim ValConfig As String = Application_Parameters(IndexParConfig).CurVal
            ' Each checkbox's Tag is the bit number it shows, so the same loop serves every bit
            ' present in Panel1.
            For Each ctrl As Windows.Forms.Control In Panel1.Controls
                If TypeOf ctrl Is CheckBox Then
                    Dim ctrlbox As CheckBox = DirectCast(ctrl, CheckBox)
                    ' BitDesc is indexed by the Tag bit number to give that bit's label.
                    ctrlbox.Text = Application_Parameters(IndexParConfig).BitDesc(ctrlbox.Tag)
                    ' With ValConfig "5" and Tag 2, 5 And 4 gives 4, which is nonzero, so the box
                    ' is checked. With Tag 1, 5 And 2 gives 0, so it is unchecked.
                    ctrlbox.Checked = CInt(ValConfig) And 2 ^ ctrlbox.Tag
                    ' Bits whose weight exceeds the parameter's Max are greyed out. With Max 3,
                    ' Tags 0 and 1 (weights 1 and 2) stay enabled, while Tag 2 (weight 4) is
                    ' disabled.
                    If (2 ^ ctrlbox.Tag) > Application_Parameters(IndexParConfig).Max Then
                        ctrlbox.Enabled = False
                    Else
                        ctrlbox.Enabled = True
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where a handler is attached to it. It resets the
    ''' controls for the function chosen in the list.
    ''' </summary>
    Private Sub CB_Function_Input_SelectedIndexChanged(sender As Object, e As EventArgs)

        ' The "- FREE -" entry unlinks everything: all indexes go to -1, both delay boxes show
        ' "-1" and are locked, and all eight bit boxes are cleared, locked and labelled "-".
        If sender.selecteditem = "- FREE -" Then
            IndexParDelayOff = -1
            IndexParDelayON = -1
            IndexParConfig = -1
            TB_DelayOff_Input.Enabled = False
            TB_DelayOff_Input.Text = "-1"
            TB_DelayOn_Input.Enabled = False
            TB_DelayOn_Input.Text = "-1"
            CB_Bit0.Enabled = False
            CB_Bit1.Enabled = False
            CB_Bit2.Enabled = False
            CB_Bit3.Enabled = False
            CB_Bit4.Enabled = False
            CB_Bit5.Enabled = False
            CB_Bit6.Enabled = False
            CB_Bit7.Enabled = False
            CB_Bit0.Checked = False
            CB_Bit1.Checked = False
            CB_Bit2.Checked = False
            CB_Bit3.Checked = False
            CB_Bit4.Checked = False
            CB_Bit5.Checked = False
            CB_Bit6.Checked = False
            CB_Bit7.Checked = False
            CB_Bit0.Text = "-"
            CB_Bit1.Text = "-"
            CB_Bit2.Text = "-"
            CB_Bit3.Text = "-"
            CB_Bit4.Text = "-"
            CB_Bit5.Text = "-"
            CB_Bit6.Text = "-"
            CB_Bit7.Text = "-"
        Else
            ' Only the first function whose Des equals the selected text is used. If none matches,
            ' the controls keep their current state.
            For i As Integer = 0 To Application_DigitalInputFunctions.Count - 1
                If sender.SelectedItem = Application_DigitalInputFunctions(i).Des Then
                    ' K values are fixed settings, shown read-only with their index set to -1.
                    ' They are applied before the pointer blocks below, so a linked pointer on the
                    ' same function re-enables the box and overrides text and index.
                    If Application_DigitalInputFunctions(i).KDelayOff IsNot Nothing Then
                        IndexParDelayOff = -1
                        TB_DelayOff_Input.Enabled = False
                        TB_DelayOff_Input.Text = Application_DigitalInputFunctions(i).KDelayOff
                    End If
                    If Application_DigitalInputFunctions(i).KDelayOn IsNot Nothing Then
                        IndexParDelayON = -1
                        TB_DelayOn_Input.Enabled = False
                        TB_DelayOn_Input.Text = Application_DigitalInputFunctions(i).KDelayOn
                    End If
                    If Application_DigitalInputFunctions(i).KConfig IsNot Nothing Then
                        IndexParConfig = -1
                        CB_Bit0.Enabled = False
                        CB_Bit1.Enabled = False
                        CB_Bit2.Enabled = False
                        CB_Bit3.Enabled = False
                        CB_Bit4.Enabled = False
                        CB_Bit5.Enabled = False
                        CB_Bit6.Enabled = False
                        CB_Bit7.Enabled = False
                        ' CB_Bit0 is not cleared here because it is set from KConfig just below:
                        ' "0" leaves it unchecked, and any other value checks it.
                        CB_Bit1.Checked = False
                        CB_Bit2.Checked = False
                        CB_Bit3.Checked = False
                        CB_Bit4.Checked = False
                        CB_Bit5.Checked = False
                        CB_Bit6.Checked = False
                        CB_Bit7.Checked = False
                        CB_Bit0.Text = "Polarita': Unchecked = NO, Checked = NC"
                        CB_Bit1.Text = "-"
                        CB_Bit2.Text = "-"
                        CB_Bit3.Text = "-"
                        CB_Bit4.Text = "-"
                        CB_Bit5.Text = "-"
                        CB_Bit6.Text = "-"
                        CB_Bit7.Text = "-"
                        If Application_DigitalInputFunctions(i).KConfig = "0" Then
                            CB_Bit0.Checked = False
                        Else
                            CB_Bit0.Checked = True
                        End If
                    End If
                    If Application_DigitalInputFunctions(i).DelayOff_Pointer IsNot Nothing Then
                        TB_DelayOff_Input.Enabled = True
                        ' The "-1" placeholder stays if no IDNum matches, and IndexParDelayOff
                        ' then keeps the value it already had.
                        TB_DelayOff_Input.Text = "-1"
                        ' Same search as FindParIndex, done inline, but it also fills the box as
                        ' soon as the match is found.
                        For iPar As Integer = 0 To Application_Parameters.Count - 1
                            If CInt(Application_Parameters(iPar).IDNum) = CInt(Application_DigitalInputFunctions(i).DelayOff_Pointer) Then
                                IndexParDelayOff = iPar
                                TB_DelayOff_Input.Text = Application_Parameters(iPar).CurVal
                                Exit For
                            End If
                        Next
                    End If
                    If Application_DigitalInputFunctions(i).DelayOn_Pointer IsNot Nothing Then
                        TB_DelayOn_Input.Enabled = True
                        TB_DelayOn_Input.Text = "-1"
                        For iPar As Integer = 0 To Application_Parameters.Count - 1
                            If CInt(Application_Parameters(iPar).IDNum) = CInt(Application_DigitalInputFunctions(i).DelayOn_Pointer) Then
                                IndexParDelayON = iPar
                                TB_DelayOn_Input.Text = Application_Parameters(iPar).CurVal
                                Exit For
                            End If
                        Next
                    End If
                    ' If no parameter matches this pointer, IndexParConfig and the checkboxes keep
                    ' what the earlier steps left.
                    If Application_DigitalInputFunctions(i).Config_Pointer IsNot Nothing Then
                        For iPar As Integer = 0 To Application_Parameters.Count - 1
                            If CInt(Application_Parameters(iPar).IDNum) = CInt(Application_DigitalInputFunctions(i).Config_Pointer) Then
                                IndexParConfig = iPar
                                Dim ValConfig As String = Application_Parameters(iPar).CurVal
                                For Each ctrl As Windows.Forms.Control In Panel1.Controls
                                    If TypeOf ctrl Is CheckBox Then
                                        Dim ctrlbox As CheckBox = DirectCast(ctrl, CheckBox)
                                        ctrlbox.Text = Application_Parameters(iPar).BitDesc(ctrlbox.Tag)
                                        ' Same bit test as in SetControls. For example, CurVal "3"
                                        ' checks the boxes with Tag 0 and Tag 1.
                                        ctrlbox.Checked = CInt(ValConfig) And 2 ^ ctrlbox.Tag
                                        If (2 ^ ctrlbox.Tag) > Application_Parameters(iPar).Max Then
                                            ctrlbox.Enabled = False
                                        Else
                                            ctrlbox.Enabled = True
                                        End If
                                    End If
                                Next
                                Exit For
                            End If
                        Next
                    End If
                    ' Stops the scan once the selected function has been applied, so later entries
                    ' with the same description are ignored.
                    Exit For
                End If
            Next
        End If
    End Sub
End Class
