''' <summary>
''' Dialog that lets the user edit an SMS text stored in the memory area described by
''' Application_Resources(Risorsa), then write it back. On load, SetControls turns the stored
''' three-character markers (&gt;P&lt;, &gt;K&lt;, &gt;Y&lt;, &gt;R&lt;, &gt;E&lt;, &gt;Z&lt;) into
''' visible tokens (POD, ?, #, KK, *, /), and ColoraTesto highlights every token. Each later text
''' change recounts the length and highlights again. OK runs ProgRisorsa, which maps the tokens back
''' to markers, checks which markers must appear together, forces the matching terminator, pads to
''' the area length and writes the result according to Mode. OldStringa holds the last text that was
''' coloured, and ColoraTesto rewrites the box from it, so it must be current before each call;
''' Risorsa and Messaggio must be set before the form loads.
''' </summary>
Public Class Dialog_SetSMS
    Public Risorsa As String
    Public Messaggio As String
    Private OldStringa As String = ""
    ''' <summary>
    ''' Byte size of the target memory area, filled in by SetControls; the padded message must match
    ''' it exactly.
    ''' </summary>
    Private LunAreaFlashSMS As Integer = 0
    ''' <summary>
    ''' Limit used only for the "characters left" label, counted on the displayed text with tokens,
    ''' not on the stored marker form.
    ''' </summary>
    Private Const LunghezzaSMS As Integer = 140
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' When validation or the write fails, the dialog stays open so the user can correct the
        ' text.
        If Not ProgRisorsa() Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub Dialog_SetSMS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call SetControls()
    End Sub
    Private Sub SetControls()
        Dim Messaggio_SMS As String

        ' The area bounds are inclusive, hence the +1: a start of &H100 and an end of &H18B give
        ' 140 bytes.
        LunAreaFlashSMS = CInt(Application_Resources(CInt(Risorsa)).ResEndAddress - Application_Resources(CInt(Risorsa)).ResStartAddress + 1)

        Label_POD.Text = POD
        ' Trailing padding spaces left by an earlier save are dropped, so they don't count against
        ' the length labels.
        Messaggio_SMS = Messaggio.TrimEnd

        OldStringa = ""

        ' The POD marker is replaced first, with the value shown in Label_POD. ProgRisorsa
        ' reverses these same six substitutions when saving, so a message such as "St >K< >Y<>Z<"
        ' shows as "St ? #/" and is stored again in its original form.
        Messaggio_SMS = SostituzioneMessaggio(Messaggio_SMS, ">P<", POD)
        Messaggio_SMS = SostituzioneMessaggio(Messaggio_SMS, ">K<", "?")
        Messaggio_SMS = SostituzioneMessaggio(Messaggio_SMS, ">Y<", "#")
        Messaggio_SMS = SostituzioneMessaggio(Messaggio_SMS, ">R<", "KK")
        Messaggio_SMS = SostituzioneMessaggio(Messaggio_SMS, ">E<", "*")
        Messaggio_SMS = SostituzioneMessaggio(Messaggio_SMS, ">Z<", "/")

        ' OldStringa is set before the text is assigned, so the TextChanged handler sees no change
        ' and skips; the colouring is then done once, explicitly, on the next line.
        OldStringa = Messaggio_SMS

        RichTextBox_SMS.Text = OldStringa
        RichTextBox_SMS = ColoraTesto(RichTextBox_SMS, POD, "?", "#", "KK", "*", "/", Color.Red)
        Label_LunghMessg.Text = Len(Messaggio_SMS)
        Label_CarDisp.Text = CStr(LunghezzaSMS - Len(Messaggio_SMS))
        RichTextBox_SMS.Focus()
        RichTextBox_SMS.SelectionStart = 0
        Label_PosCursore.Text = CStr(RichTextBox_SMS.SelectionStart)
    End Sub
    ''' <summary>
    ''' The Contains test only avoids a needless Replace; every occurrence is replaced, and text
    ''' without the marker comes back unchanged.
    ''' </summary>
    Private Function SostituzioneMessaggio(ByVal Stringa As String, ByVal Esistente As String, ByVal Sostituzione As String) As String
        If Stringa.Contains(Esistente) Then Stringa = Stringa.Replace(Esistente, Sostituzione)
        Return Stringa
    End Function
    ''' <summary>
    ''' Highlights every occurrence of each of the six tokens in Colore. The background turns yellow
    ''' for a token that appears more than once, or for a terminator that is not at the end, and a
    ''' warning box appears in those cases. It runs on every text change, so a warning repeats at
    ''' each keystroke until the text is fixed.
    ''' </summary>
    Private Function ColoraTesto(ByVal RTBox As System.Windows.Forms.RichTextBox, ByVal TestoPOD As String, ByVal TestoK As String, ByVal TestoY As String, ByVal TestoOKKO As String, ByVal TestoEnd As String, ByVal TestoCtrlZ As String, ByVal Colore As Color) As RichTextBox
        Dim SplittaStringa() As String
        Dim SplittaStringa_K() As String
        Dim SplittaStringa_Y() As String
        Dim SplittaStringa_OKKO() As String
        Dim SplittaStringa_End() As String
        Dim SplittaStringa_CtrlZ() As String
        Dim i As Integer
        Dim y As Integer
        Dim x As Integer
        Dim Lunghezza As Integer
        Dim SelezIniz As Integer
        Dim CurColor As Color

        ' The caret position is saved so it can be put back after all the selections made below.
        SelezIniz = RTBox.SelectionStart

        ' Rewriting the text from OldStringa lets each pass start from plain text, so highlights
        ' left by earlier edits disappear.
        RTBox.Text = OldStringa

        CurColor = Color.White

        If RTBox.Text.Contains(TestoPOD) Then
            ' Split gives one more piece than there are occurrences, so a count above 2 means the
            ' token repeats.
            SplittaStringa = Split(RTBox.Text, TestoPOD)
            CurColor = Color.White
            If SplittaStringa.Count > 2 Then
                MsgBox("ATTENZIONE: E' presente più di un numero POD nel messaggio", MsgBoxStyle.Exclamation)
                CurColor = Color.Yellow
            End If
            y = 0
            Lunghezza = Len(TestoPOD)
            ' The loop adds each piece's length plus the token's length to find each occurrence.
            ' For "AB?CD?" split on "?", the pieces are "AB","CD","" and the highlights fall at
            ' offsets 2 and 5.
            For i = 0 To SplittaStringa.Count - 2
                y += Len(SplittaStringa(i))

                RTBox.SelectionStart = y
                RTBox.SelectionLength = Lunghezza
                RTBox.SelectionColor = Colore
                RTBox.SelectionBackColor = CurColor

                y += Lunghezza

                ' A zero-length selection in black after each token keeps text typed right after
                ' it from taking the highlight colour.
                RTBox.SelectionStart = y
                RTBox.SelectionLength = 0
                RTBox.SelectionColor = Color.Black
            Next
        End If
        ' The same position walk as for the POD follows for the input, output, reset and
        ' terminator tokens; only the warning text differs.
        If RTBox.Text.Contains(TestoK) Then
            SplittaStringa_K = Split(RTBox.Text, TestoK)
            CurColor = Color.White
            If SplittaStringa_K.Count > 2 Then
                MsgBox("ATTENZIONE: E' presente più di una variabile per ingresso (K) nel messaggio", MsgBoxStyle.Exclamation)
                CurColor = Color.Yellow
            End If
            x = 0
            Lunghezza = Len(TestoK)
            For i = 0 To SplittaStringa_K.Count - 2
                x += Len(SplittaStringa_K(i))

                RTBox.SelectionStart = x
                RTBox.SelectionLength = Lunghezza
                RTBox.SelectionColor = Colore
                RTBox.SelectionBackColor = CurColor

                x += Lunghezza

                RTBox.SelectionStart = x
                RTBox.SelectionLength = 0
                RTBox.SelectionColor = Color.Black
            Next
        End If
        If RTBox.Text.Contains(TestoY) Then
            SplittaStringa_Y = Split(RTBox.Text, TestoY)
            CurColor = Color.White
            If SplittaStringa_Y.Count > 2 Then
                MsgBox("ATTENZIONE: E' presente più di una variabile per uscita (Y) nel messaggio", MsgBoxStyle.Exclamation)
                CurColor = Color.Yellow
            End If
            x = 0
            Lunghezza = Len(TestoY)
            For i = 0 To SplittaStringa_Y.Count - 2
                x += Len(SplittaStringa_Y(i))

                RTBox.SelectionStart = x
                RTBox.SelectionLength = Lunghezza
                RTBox.SelectionColor = Colore
                RTBox.SelectionBackColor = CurColor

                x += Lunghezza

                RTBox.SelectionStart = x
                RTBox.SelectionLength = 0
                RTBox.SelectionColor = Color.Black
            Next
        End If
        If RTBox.Text.Contains(TestoOKKO) Then
            SplittaStringa_OKKO = Split(RTBox.Text, TestoOKKO)
            CurColor = Color.White
            If SplittaStringa_OKKO.Count > 2 Then
                MsgBox("ATTENZIONE: E' presente più di una variabile per l'indicazione OK/KO nel messaggio", MsgBoxStyle.Exclamation)
                CurColor = Color.Yellow
            End If
            x = 0
            Lunghezza = Len(TestoOKKO)
            For i = 0 To SplittaStringa_OKKO.Count - 2
                x += Len(SplittaStringa_OKKO(i))

                RTBox.SelectionStart = x
                RTBox.SelectionLength = Lunghezza
                RTBox.SelectionColor = Colore
                RTBox.SelectionBackColor = CurColor

                x += Lunghezza

                RTBox.SelectionStart = x
                RTBox.SelectionLength = 0
                RTBox.SelectionColor = Color.Black
            Next
        End If
        If RTBox.Text.Contains(TestoEnd) Then
            SplittaStringa_End = Split(RTBox.Text, TestoEnd)
            CurColor = Color.White
            If SplittaStringa_End.Count > 2 Then
                MsgBox("ATTENZIONE: E' presente più di un terminatore <CR> SMS nel messaggio", MsgBoxStyle.Exclamation)
                CurColor = Color.Yellow
            Else
                ' The position check runs only when there is a single terminator; with duplicates,
                ' only the duplicate warning is given.
                If Not RTBox.Text.EndsWith(TestoEnd) Then
                    MsgBox("ATTENZIONE: il terminatore <CR> SMS non è alla fine del messaggio", MsgBoxStyle.Exclamation)
                    CurColor = Color.Yellow
                End If
            End If
            x = 0
            Lunghezza = Len(TestoEnd)
            For i = 0 To SplittaStringa_End.Count - 2
                x += Len(SplittaStringa_End(i))

                RTBox.SelectionStart = x
                RTBox.SelectionLength = Lunghezza
                RTBox.SelectionColor = Colore
                RTBox.SelectionBackColor = CurColor

                x += Lunghezza

                RTBox.SelectionStart = x
                RTBox.SelectionLength = 0
                RTBox.SelectionColor = Color.Black
            Next
        End If
        If RTBox.Text.Contains(TestoCtrlZ) Then
            SplittaStringa_CtrlZ = Split(RTBox.Text, TestoCtrlZ)
            CurColor = Color.White
            If SplittaStringa_CtrlZ.Count > 2 Then
                MsgBox("ATTENZIONE: E' presente più di un terminatore <CtrlZ> SMS nel messaggio", MsgBoxStyle.Exclamation)
                CurColor = Color.Yellow
            Else
                If Not RTBox.Text.EndsWith(TestoCtrlZ) Then
                    MsgBox("ATTENZIONE: il terminatore <CtrlZ> SMS non è alla fine del messaggio", MsgBoxStyle.Exclamation)
                    CurColor = Color.Yellow
                End If
            End If
            x = 0
            Lunghezza = Len(TestoCtrlZ)
            For i = 0 To SplittaStringa_CtrlZ.Count - 2
                x += Len(SplittaStringa_CtrlZ(i))

                RTBox.SelectionStart = x
                RTBox.SelectionLength = Lunghezza
                RTBox.SelectionColor = Colore
                RTBox.SelectionBackColor = CurColor

                x += Lunghezza

                RTBox.SelectionStart = x
                RTBox.SelectionLength = 0
                RTBox.SelectionColor = Color.Black
            Next
        End If

        ' The caret goes back to where the user left it, since the selections above moved it.
        RTBox.SelectionStart = SelezIniz

        Return RTBox
    End Function
    Private Function ProgRisorsa() As Boolean
        Dim Esito As Boolean = False
        Dim MessaggioSMS() As Byte
        Dim i As Integer
        Dim Carattere As Byte
        Dim Byte2Write As String
        Dim StringaAreaMem As String
        Dim StringaIndEnd As String
        Dim StringaIndStart As String
        Dim StringaMes As String
        Dim Ret As String
        Dim Stringa As StringBuilder6
        Dim StringaHex As StringBuilder6
        Dim MessaggioCpy As String

        ' Trailing spaces are trimmed, so a message made only of spaces counts as empty.
        MessaggioCpy = RichTextBox_SMS.Text.TrimEnd

        If String.IsNullOrEmpty(MessaggioCpy) Then
            MsgBox("ATTENZIONE: Il messaggio è vuoto e non può essere salvato.", MsgBoxStyle.Critical)
            Esito = False
            ProgRisorsa = Esito
            Exit Function
        End If

        ' The order matches SetControls in reverse: the POD is replaced before the
        ' single-character tokens are turned back into markers.
        MessaggioCpy = SostituzioneMessaggio(MessaggioCpy, POD, ">P<")
        MessaggioCpy = SostituzioneMessaggio(MessaggioCpy, "?", ">K<")
        MessaggioCpy = SostituzioneMessaggio(MessaggioCpy, "#", ">Y<")
        MessaggioCpy = SostituzioneMessaggio(MessaggioCpy, "KK", ">R<")
        MessaggioCpy = SostituzioneMessaggio(MessaggioCpy, "*", ">E<")
        MessaggioCpy = SostituzioneMessaggio(MessaggioCpy, "/", ">Z<")

        If Not MessaggioCpy.Contains(">P<") Then
            MsgBox("ATTENZIONE: Il POD nel messaggio non esiste oppure è sbagliato. Impossibile salvare.", MsgBoxStyle.Critical)
            Esito = False
            ProgRisorsa = Esito
            Exit Function
        End If
        ' A reset marker requires both the input and the output markers. The next two checks then
        ' require the input and output markers to come as a pair, so past this point they are both
        ' present or both absent.
        If MessaggioCpy.Contains(">R<") And (Not MessaggioCpy.Contains(">K<") Or Not MessaggioCpy.Contains(">Y<")) Then
            MsgBox("ATTENZIONE: Assieme allo stato del Reset devono essere presenti lo stato dell'ingresso e dell'uscita ma ne manca uno o entrambi. Impossibile salvare.", MsgBoxStyle.Critical)
            Esito = False
            ProgRisorsa = Esito
            Exit Function
        End If
        If MessaggioCpy.Contains(">K<") And Not MessaggioCpy.Contains(">Y<") Then
            MsgBox("ATTENZIONE: E' presente lo stato dell'ingresso ma manca quello dell'uscita. Impossibile salvare.", MsgBoxStyle.Critical)
            Esito = False
            ProgRisorsa = Esito
            Exit Function
        End If
        If MessaggioCpy.Contains(">Y<") And Not MessaggioCpy.Contains(">K<") Then
            MsgBox("ATTENZIONE: E' presente lo stato dell'uscita ma manca quello dell'ingresso. Impossibile salvare.", MsgBoxStyle.Critical)
            Esito = False
            ProgRisorsa = Esito
            Exit Function
        End If

        ' With input/output markers, the message must end with the >Z< terminator; without them,
        ' it must end with >E<. A wrong terminator is converted and a missing one appended, so
        ' "Allarme" is stored as "Allarme>E<".
        If MessaggioCpy.Contains(">K<") Or MessaggioCpy.Contains(">Y<") Then
            If MessaggioCpy.Contains(">E<") Then MessaggioCpy = SostituzioneMessaggio(MessaggioCpy, ">E<", ">Z<")
            If Not MessaggioCpy.Contains(">Z<") Then MessaggioCpy += ">Z<"
        Else
            If MessaggioCpy.Contains(">Z<") Then MessaggioCpy = SostituzioneMessaggio(MessaggioCpy, ">Z<", ">E<")
            If Not MessaggioCpy.Contains(">E<") Then MessaggioCpy += ">E<"
        End If

        ' From here on, the text is handled as a String assigned to this variable, with padding
        ' and Len applied to it.
        Stringa = MessaggioCpy

        ' Spaces pad the message up to exactly the area size, so the whole area is overwritten.
        While Len(Stringa) < LunAreaFlashSMS
            Stringa &= " "
        End While

        ' A message longer than the area would run into the next area or lose its tail, so it is
        ' refused.
        If Len(Stringa) > LunAreaFlashSMS Then
            MsgBox("ATTENZIONE: Il messaggio supera la lunghezza dell'area di memoria. Impossibile salvare.", MsgBoxStyle.Critical)
            ' ProgRisorsa keeps its default False here, so OK_Button_Click leaves the dialog open.
            Exit Function
        End If

        If Mode = "edit" Then

            ' One byte is produced per character of the padded string, so the array length equals
            ' LunAreaFlashSMS.
            ReDim MessaggioSMS(Len(Stringa) - 1)

            For i = 0 To MessaggioSMS.Count - 1

                Carattere = Asc(Mid(Stringa, i + 1, 1))
                MessaggioSMS(i) = Carattere
            Next

            ' ProgRisorsa becomes True only when WriteRangeFileMem reports success; otherwise it
            ' stays False.
            If WriteRangeFileMem(Application_Resources(CInt(Risorsa)).ResStartAddress, Application_Resources(CInt(Risorsa)).ResArea, MessaggioSMS) Then
                ProgRisorsa = True
            Else
            End If
        ElseIf Mode = "config" Then
            'Se stiamo scrivendo il messaggio SMS
            StringaHex = ""

            ' Each character code goes through Dec2Hex with width 2, and the results are joined
            ' with single spaces.
            For i = 1 To LunAreaFlashSMS

                StringaMes = CStr(Asc(Mid(Stringa, i, 1)))
                StringaHex = StringaHex & Dec2Hex(CDbl(StringaMes), 2) & " "
            Next

            Byte2Write = CType(StringaHex, String)

            ' The space left after the last value is removed, so the values are separated only by
            ' single spaces.
            If Mid(Byte2Write, Byte2Write.Length, 1) = " " Then Byte2Write = Mid(Byte2Write, 1, Byte2Write.Length - 1)

            'Recupera indirizzi e area di memoria dalla risorsa
            StringaIndStart = Dec2Hex(CDbl(Application_Resources(CInt(Risorsa)).ResStartAddress), 6)
            ' The start and end addresses are passed through Dec2Hex with width 6, and the area
            ' name is taken as stored in the resource.
            StringaIndEnd = Dec2Hex(CDbl(Application_Resources(CInt(Risorsa)).ResEndAddress), 6)
            StringaAreaMem = Application_Resources(CInt(Risorsa)).ResArea

            Me.Visible = False

            'Chiamo la funzione che scrive nella memoria del device tutte le risorse
            Ret = ""
            ' A non-empty return string is the only sign of success checked below.
            Ret = WriteRangeDevMem(StringaIndStart, StringaIndEnd, StringaAreaMem, Byte2Write, False, False, False)

            'Riabilito la form nascosta prima della scrittura sul device
            Me.Visible = True
            If Not String.IsNullOrEmpty(Ret) Then
                ProgRisorsa = True
            Else
                'Non faccio nulla, messaggio di errore già dato dalle funzioni...
            End If
        End If
    End Function

    Private Sub RichTextBox_SMS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox_SMS.TextChanged

        ' The comparison with OldStringa stops the recursion: ColoraTesto sets Text back to this
        ' same value, which raises TextChanged again but fails this test.
        If sender.text <> OldStringa Then
            Label_LunghMessg.Text = Len(sender.text)
            Label_CarDisp.Text = CStr(LunghezzaSMS - Len(sender.text))
            Label_PosCursore.Text = CStr(sender.SelectionStart)
            ' OldStringa must be updated before ColoraTesto runs, because ColoraTesto rebuilds the
            ' box from it.
            OldStringa = sender.text
            sender = ColoraTesto(sender, POD, "?", "#", "KK", "*", "/", Color.Red)
        End If
    End Sub

    Private Sub RichTextBox_SMS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox_SMS.MouseDown
        ' Keeps the cursor-position label current after clicks; the two key handlers below do the
        ' same for keyboard moves.
        Label_PosCursore.Text = CStr(RichTextBox_SMS.SelectionStart)
    End Sub

    Private Sub RichTextBox_SMS_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox_SMS.KeyUp
        Label_PosCursore.Text = CStr(RichTextBox_SMS.SelectionStart)
    End Sub

    Private Sub RichTextBox_SMS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox_SMS.KeyDown
        Label_PosCursore.Text = CStr(RichTextBox_SMS.SelectionStart)
    End Sub

    Private Sub Button_InsertPOD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_InsertPOD.Click
        ' The value is taken from Label_POD, which SetControls filled with POD.
        Call Insert_String(Label_POD.Text)
    End Sub
    Private Sub Button_InsertInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_InsertInput.Click
        Call Insert_String("?")
    End Sub
    Private Sub Button_InsertOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_InsertOutput.Click
        Call Insert_String("#")
    End Sub
    Private Sub Button_InsertReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_InsertReset.Click
        Call Insert_String("KK")
    End Sub
    Private Sub Button_InsertEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_InsertEnd.Click
        ' The terminator choice follows the rule ProgRisorsa enforces: "/" when the input or
        ' output token is present, "*" otherwise.
        If RichTextBox_SMS.Text.Contains("?") Or RichTextBox_SMS.Text.Contains("#") Then
            Call Insert_String("/")
        Else
            Call Insert_String("*")
        End If
    End Sub
    Private Sub Insert_String(ByVal ToInsert As String)
        Dim CurCursorPos As Integer

        CurCursorPos = RichTextBox_SMS.SelectionStart

        ' Setting Text raises TextChanged, which updates OldStringa and the length labels before
        ' the caret is moved.
        RichTextBox_SMS.Text = RichTextBox_SMS.Text.Insert(CurCursorPos, ToInsert)
        ' The caret goes right after the inserted token, so repeated inserts follow one another in
        ' order.
        RichTextBox_SMS.SelectionStart = CurCursorPos + Len(ToInsert)
        Label_PosCursore.Text = CStr(RichTextBox_SMS.SelectionStart)
        ' ColoraTesto restores the caret it finds on entry, so the highlight is redone without
        ' moving the position set just above.
        Call ColoraTesto(RichTextBox_SMS, POD, "?", "#", "KK", "*", "/", Color.Red)
        RichTextBox_SMS.Focus()
        RichTextBox_SMS.ScrollToCaret()
    End Sub
End Class
