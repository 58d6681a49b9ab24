Imports System.Drawing.Imaging
Imports System
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Tab control with per-state title colours, equal-sized headers and an optional close X on the
''' headers. Headers can also be reordered by dragging.
''' </summary>
Public Class GTabControl
    Inherits TabControl

    Private m_bmpw As Integer
    Private m_bmph As Integer
    Private m_bmpfocuson As Bitmap
    Private m_bmpfocusoff As Bitmap
    Private m_bmpmover As Bitmap

    Private m_coordbmp As Point
    Private m_paddingtitolo As Integer

    Private m_coloretpdefault As Color

    Private _SourceTabPage As System.Windows.Forms.TabPage

    Private m_coloretestotitoloon As Color
    Private m_coloretestotitolooff As Color
    Private m_coloresfondotitoloon As Color
    Private m_coloresfondotitolooff As Color

    Private f_chiusuraschede As Boolean

#Region "************Apparenza Titoli della Tabella*************"
    Public Property ColoreTestoTitoloOn() As Color
        Get
            Return m_coloretestotitoloon
        End Get
        Set(ByVal Value As Color)
            m_coloretestotitoloon = Value
            ' Refresh repaints at once so the new colour shows immediately; the other setters do
            ' the same.
            Refresh()
        End Set
    End Property
    Public Property ColoreTestoTitoloOff() As Color
        Get
            Return m_coloretestotitolooff
        End Get
        Set(ByVal Value As Color)
            m_coloretestotitolooff = Value
            Refresh()
        End Set
    End Property
    Public Property ColoreSfondoTitoloOn() As Color
        Get
            Return m_coloresfondotitoloon
        End Get
        Set(ByVal Value As Color)
            m_coloresfondotitoloon = Value
            Refresh()
        End Set
    End Property
    Public Property ColoreSfondoTitoloOff() As Color
        Get
            Return m_coloresfondotitolooff
        End Get
        Set(ByVal Value As Color)
            m_coloresfondotitolooff = Value
            Refresh()
        End Set
    End Property


    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get

        Set(ByVal Value As Font)
            MyBase.Font = Value
            ' Header size depends on text measured in this font, so ItemSize is recomputed.
            RidimensionaTitoli()
        End Set
    End Property

    Public Property ChiusuraSchede() As Boolean 'Permette la chiusura delle schede col mouse
        Get
            Return f_chiusuraschede
        End Get
        Set(ByVal Value As Boolean)
            f_chiusuraschede = Value
            Refresh()
        End Set
    End Property

#End Region

    Private Sub RidimensionaTitoli() 'Calcola l'altezza e la larghezza dell'etichetta per ogni tabpage
        Dim largmax As Integer = 0
        Dim altmax As Integer = 0
        Dim misure As SizeF 'largheza e altezza dell'etichetta
        For Each tabs As TabPage In TabPages
            Using grx As Graphics = tabs.CreateGraphics
                misure = grx.MeasureString(tabs.Text, Font)
            End Using
            If largmax < misure.Width Then largmax = misure.Width
            If altmax < misure.Height Then altmax = misure.Height
        Next
        ' Every header gets the widest and tallest title, plus room for the close bitmap and
        ' padding on both sides. With widest text 60, m_bmpw 12 and padding 3, the width is 78.
        largmax += (m_bmpw + m_paddingtitolo * 2)
        altmax += m_paddingtitolo * 2
        ItemSize = New Size(largmax, altmax)
    End Sub

    Private Sub Ridisegna(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Me.DrawItem

        Dim TestoTitoloOn As New SolidBrush(m_coloretestotitoloon)
        Dim TestoTitoloOff As New SolidBrush(m_coloretestotitolooff)
        Dim SfondoTitoloOn As New SolidBrush(m_coloresfondotitoloon)
        Dim SfondoTitoloOff As New SolidBrush(m_coloresfondotitolooff)
        Try
            Dim rct As Rectangle = Me.GetTabRect(e.Index) 'restituisce il rettangolo occupato dalla tabpage corrente
            Dim Titolo As String = TabPages(e.Index).Text 'Titolo della tabpage
            If e.State = DrawItemState.Selected Then 'Pagina selezionata
                e.Graphics.FillRectangle(SfondoTitoloOn, rct)
                e.Graphics.DrawString(Titolo, Font, TestoTitoloOn, New PointF(rct.X + m_paddingtitolo, rct.Y + m_paddingtitolo))
            Else
                e.Graphics.FillRectangle(SfondoTitoloOff, rct)
                e.Graphics.DrawString(Titolo, Font, TestoTitoloOff, New PointF(rct.X + m_paddingtitolo, rct.Y + m_paddingtitolo))
            End If
            ' The X is never drawn with a single tab, so the last page cannot be closed. The same
            ' position formula is used for hit-testing in OnMouseClick and OnMouseMove and must
            ' stay identical in all three places.
            If TabPages.Count > 1 AndAlso f_chiusuraschede Then 'Se le tabpage sono più di una visualizza le X di chiusura
                If e.State = DrawItemState.Selected Then 'Disegna le immagini delle x
                    ' The Y coordinate is m_coordbmp.Y as is, not offset by rct.Y.
                    e.Graphics.DrawImage(m_bmpfocuson, New Point(rct.X + rct.Width - m_coordbmp.X, m_coordbmp.Y))
                Else
                    e.Graphics.DrawImage(m_bmpfocusoff, New Point(rct.X + rct.Width - m_coordbmp.X, m_coordbmp.Y))
                End If
            End If
        Catch ex As Exception

        Finally
            TestoTitoloOn.Dispose()
            TestoTitoloOff.Dispose()
            SfondoTitoloOn.Dispose()
            SfondoTitoloOff.Dispose()
        End Try
    End Sub

    Private Sub CreaBmpChiusura()
        ' The three bitmaps exist only if closing was on when this ran, and the drawing paths read
        ' them only while f_chiusuraschede is True. m_bmpw and m_bmph must already hold the bitmap
        ' size.
        If f_chiusuraschede Then
            Dim penna As New Pen(Color.Black, 1F)
            m_bmpfocuson = New Bitmap(m_bmpw, m_bmph)
            m_bmpfocusoff = New Bitmap(m_bmpw, m_bmph)
            m_bmpmover = New Bitmap(m_bmpw, m_bmph)

            ' Cross ends are inset by pen width plus one so the 2-pixel line stays inside the
            ' 1-pixel border: with m_bmpw 12 the cross runs from 2 to 9.
            Dim ptcroce1 As New Point(penna.Width + 1, penna.Width + 1)
            Dim ptcroce2 As New Point(CInt(m_bmpw - penna.Width - 2), CInt(penna.Width + 1))
            Dim ptcroce3 As New Point(CInt(m_bmpw - penna.Width - 2), CInt(m_bmph - penna.Width - 2))
            Dim ptcroce4 As New Point(CInt(penna.Width + 1), CInt(m_bmph - penna.Width - 2))

            Dim sfondo As Brush = Brushes.White
            Dim pennacroce As New Pen(Color.Red, 2F)

            ' Focus-on is a red X on white, focus-off a dim grey X on light grey, and mouse-over a
            ' white X on red.
            Using grx As Graphics = Graphics.FromImage(m_bmpfocuson) 'FONDO
                grx.FillRectangle(sfondo, m_bmpfocuson.GetBounds(GraphicsUnit.Pixel))
                ' Width minus pen width keeps the border's right and bottom edges inside the
                ' bitmap.
                grx.DrawRectangle(penna, 0, 0, m_bmpw - penna.Width, m_bmph - penna.Width)
                grx.DrawLine(pennacroce, ptcroce1, ptcroce3) 'CROCE X FOCUS ON
                grx.DrawLine(pennacroce, ptcroce2, ptcroce4) 'CROCE X FOCUS ON
            End Using

            sfondo = Brushes.LightGray
            pennacroce.Dispose()
            pennacroce = New Pen(Color.DimGray, 2F)

            Using grx As Graphics = Graphics.FromImage(m_bmpfocusoff) 'FONDO
                grx.FillRectangle(sfondo, m_bmpfocusoff.GetBounds(GraphicsUnit.Pixel))
                grx.DrawRectangle(penna, 0, 0, m_bmpw - penna.Width, m_bmph - penna.Width)
                grx.DrawLine(pennacroce, ptcroce1, ptcroce3) 'CROCE X FOCUS OFF
                grx.DrawLine(pennacroce, ptcroce2, ptcroce4) 'CROCE X FOCUS OFF
            End Using

            sfondo = Brushes.Red
            pennacroce.Dispose()
            pennacroce = New Pen(Color.White, 2F)

            Using grx As Graphics = Graphics.FromImage(m_bmpmover) 'FONDO
                grx.FillRectangle(sfondo, m_bmpmover.GetBounds(GraphicsUnit.Pixel))
                grx.DrawRectangle(penna, 0, 0, m_bmpw - penna.Width, m_bmph - penna.Width)
                grx.DrawLine(pennacroce, ptcroce1, ptcroce3) 'CROCE X MOUSE OVER
                grx.DrawLine(pennacroce, ptcroce2, ptcroce4) 'CROCE X MOUSE OVER
            End Using
            pennacroce.Dispose()
            penna.Dispose()
        End If
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs) 'Gestione X chiusura 
        ' Only the selected tab's X is hit-tested.
        Dim rct As Rectangle = GetTabRect(Me.SelectedIndex)
        Dim rctBtn As New Rectangle(New Point(rct.X + rct.Width - m_coordbmp.X, m_coordbmp.Y), New Size(m_bmpw, m_bmph))
        Dim tbsp As TabPage
        If rctBtn.Contains(e.Location) AndAlso TabPages.Count > 1 AndAlso f_chiusuraschede Then 'TabPages.Count  se le tabpage sono più di una
            tbsp = TabPages(SelectedIndex)
            ' The page leaves the collection before Dispose, so the control never holds a disposed
            ' page.
            TabPages.Remove(tbsp) '1 Rimuove il riferimento dalla collection
            tbsp.Dispose()        '2 Ne rilasciamo le risorse!!!
            ' MouseClick is raised before MouseUp. Without this, OnMouseUp would try to move the
            ' page just disposed.
            _SourceTabPage = Nothing
            ' The removed title may have been the widest, so header size is recomputed.
            RidimensionaTitoli()
        End If
        MyBase.OnMouseClick(e)
    End Sub
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs) 'Gestione dinamica immagine DnD e X chiusura
        Try
            If e.Button = MouseButtons.Left AndAlso _SourceTabPage IsNot Nothing Then 'Gestione DnD della tabpage
                Dim tbsp As TabPage = GetTabPageFromXY(e.X, e.Y) 'Identifichiamo la tabpage corrente
                If tbsp IsNot Nothing Then 'Se siamo fuori non facciamo nulla e rispondiamo negativamente (dragcursor)
                    'Determiniamo la direzione verso cui spostare la tabpage
                    Dim rct As Rectangle = GetTabRect(TabPages.IndexOf(tbsp))
                    If TabPages.IndexOf(tbsp) < TabPages.IndexOf(_SourceTabPage) Then
                        Cursor = Cursors.PanWest
                    ElseIf TabPages.IndexOf(tbsp) > TabPages.IndexOf(_SourceTabPage) Then
                        Cursor = Cursors.PanEast
                    Else : Cursor = Cursors.Default
                    End If
                Else : Cursor = Cursors.No
                End If
                MyBase.OnMouseMove(e) ' NOTA BENE: ' questo imprescendibile !!
            Else
                MyBase.OnMouseMove(e)
                Me.Cursor = Cursors.Default 'Impostiamo il cursore al default
                Dim rct As Rectangle = Me.GetTabRect(Me.SelectedIndex) 'Rettangolo della tabpage corrente
                Dim rctBtn As New Rectangle(New Point(rct.X + rct.Width - m_coordbmp.X, m_coordbmp.Y), New Size(m_bmpw, m_bmph))
                'Se siamo all'interno del rettangolo vuol dire che stiamo sfiorando col mouse la X
                If TabPages.Count > 1 AndAlso f_chiusuraschede Then 'Se TabPages.Count <= 1 la x non può essere visualizzata.
                    ' Paints straight onto the control outside the paint cycle. The next repaint
                    ' redraws the header through Ridisegna.
                    Using grx As Graphics = Me.CreateGraphics
                        If rctBtn.Contains(e.Location) Then
                            grx.DrawImage(m_bmpmover, New Point(rct.X + rct.Width - m_coordbmp.X, m_coordbmp.Y))
                        Else
                            grx.DrawImage(m_bmpfocuson, New Point(rct.X + rct.Width - m_coordbmp.X, m_coordbmp.Y))
                        End If
                    End Using
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs) 'Gestione DnD della tabpage
        'Questo evento indica che il tabcontrol può tenere traccia della tabpage 
        If e.Button = MouseButtons.Left AndAlso SelectedTab IsNot Nothing AndAlso Not GetTabRect(SelectedIndex).IsEmpty Then
            _SourceTabPage = SelectedTab
        End If
        MyBase.OnMouseDown(e)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs) 'Gestione DnD della tabpage
        'Qui avviene lo spostamento della tabpage, 
        'convalidiamo che effettivamente l'utente abbia premuto il pulsante sinistro, 
        'che abbia effettuato un mousedown sulla tabpage
        'e quindi il mousemove e che quindi ora abbia rilasciato il tasto (mouseup
        If e.Button = MouseButtons.Left AndAlso _SourceTabPage IsNot Nothing Then
            Dim tbsp As TabPage = GetTabPageFromXY(e.X, e.Y)
            If tbsp IsNot Nothing AndAlso Not tbsp.Equals(_SourceTabPage) Then
                Dim rct As Rectangle = GetTabRect(TabPages.IndexOf(tbsp))
                'Determiniamo la direzione verso cui spostare la tabpage
                If TabPages.IndexOf(tbsp) < TabPages.IndexOf(_SourceTabPage) Then
                    TabPages.Remove(_SourceTabPage)
                    TabPages.Insert(TabPages.IndexOf(tbsp), _SourceTabPage)
                    SelectedTab = _SourceTabPage
                ElseIf TabPages.IndexOf(tbsp) > TabPages.IndexOf(_SourceTabPage) Then
                    TabPages.Remove(_SourceTabPage)
                    ' Same reorder rule as the left move above, except that after Remove the
                    ' target index drops by one, hence +1 to land after it.
                    TabPages.Insert(TabPages.IndexOf(tbsp) + 1, _SourceTabPage)
                    SelectedTab = _SourceTabPage
                End If
            End If
        End If
        _SourceTabPage = Nothing 'Diamo a _SourceTabPage un valore nullo
        Cursor = Cursors.Default
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs) 'Parte grafica
        ' New pages take the default page colour. ItemSize is then recomputed so the new title
        ' counts in the widest and tallest measurement.
        e.Control.BackColor = m_coloretpdefault
        MyBase.OnControlAdded(e)
        RidimensionaTitoli()
    End Sub

    Private Function GetTabPageFromXY(ByVal x As Integer, ByVal y As Integer) As TabPage 'Gestione DnD della tabpage
        'ritorna l'oggetto tabpage corrispondente alle coordinate del mouse.
        For i As Integer = 0 To TabPages.Count - 1
            If GetTabRect(i).Contains(x, y) Then Return TabPages(i)
        Next i
        Return Nothing
    End Function

End Class
