''' <summary>
''' Lets the user reorder tab pages by dragging a tab header with the left mouse button. OnMouseDown
''' records the selected page as the drag source. OnMouseMove shows a cursor that points toward the
''' page under the pointer, or a No cursor when the pointer is off every header. OnMouseUp moves the
''' source page next to the page it is dropped on and reselects it. The source field is set only on
''' a press and cleared on every release, so a move always needs a left press first.
''' GetTabPageFromXY maps client coordinates to the page whose header holds them.
''' </summary>
Public Class TabControlDnD
    Inherits TabControl

    Private _SourceTabPage As TabPage = Nothing
    Sub New()
        MyBase.New()
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left AndAlso SelectedTab IsNot Nothing AndAlso Not GetTabRect(SelectedIndex).IsEmpty Then
            ' The drag source is the tab the press selects. Only a left press with a visible header
            ' starts a drag.
            _SourceTabPage = SelectedTab
        End If
    End Sub
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left AndAlso _SourceTabPage IsNot Nothing Then
            Dim tbp As TabPage = GetTabPageFromXY(e.X, e.Y)
            If tbp IsNot Nothing Then
                Dim rect As Rectangle = GetTabRect(TabPages.IndexOf(tbp))
                ' The cursor compares indexes. For example, dragging the page at index 3 over
                ' index 1 gives PanWest.
                If TabPages.IndexOf(tbp) < TabPages.IndexOf(_SourceTabPage) Then
                    Cursor = Cursors.PanWest
                ElseIf TabPages.IndexOf(tbp) > TabPages.IndexOf(_SourceTabPage) Then
                    Cursor = Cursors.PanEast
                Else
                    Cursor = Cursors.Default
                End If
            Else
                Cursor = Cursors.No
            End If
        Else
            Cursor = Cursors.Default
        End If
        ' The base handler runs after the cursor update, whichever branch was taken.
        MyBase.OnMouseMove(e)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        Dim tbp As TabPage, rect As Rectangle
        If e.Button = MouseButtons.Left AndAlso _SourceTabPage IsNot Nothing Then
            tbp = GetTabPageFromXY(e.X, e.Y)
            If tbp IsNot Nothing AndAlso Not tbp.Equals(_SourceTabPage) Then
                rect = GetTabRect(TabPages.IndexOf(tbp))
                If TabPages.IndexOf(tbp) < TabPages.IndexOf(_SourceTabPage) Then
                    ' The target lies before the source, so removing the source leaves the
                    ' target's index unchanged. For A,B,C,D with D dropped on B, the list becomes
                    ' A,B,C and then A,D,B,C.
                    TabPages.Remove(_SourceTabPage)
                    TabPages.Insert(TabPages.IndexOf(tbp), _SourceTabPage)
                    ' Windows moves the selection along with the shown page when a page goes in before it;
                    ' Mono keeps the index, which then no longer names the page shown.
                    If Type.GetType("Mono.Runtime") IsNot Nothing Then SelectedIndex += 1
                    SelectedTab = _SourceTabPage
                ElseIf TabPages.IndexOf(tbp) > TabPages.IndexOf(_SourceTabPage) Then
                    ' Removing the source shifts the target one place left, so the + 1 puts the
                    ' source right after it. For A,B,C,D with A dropped on C, the list becomes
                    ' B,C,D and then B,C,A,D.
                    TabPages.Remove(_SourceTabPage)
                    TabPages.Insert(TabPages.IndexOf(tbp) + 1, _SourceTabPage)
                    SelectedTab = _SourceTabPage
                End If
            End If
        End If
        ' The source is cleared on a release of any button, so each drag ends at the next mouse
        ' up.
        _SourceTabPage = Nothing
        Cursor = Cursors.Default
        MyBase.OnMouseUp(e)
    End Sub
    ''' <summary>
    ''' Returns Nothing when the point lies on no header, such as over the page body. OnMouseMove
    ''' and OnMouseUp read that as having no drop target.
    ''' </summary>
    Private Function GetTabPageFromXY(ByVal x As Integer, ByVal y As Integer) As TabPage
        For i As Integer = 0 To TabPages.Count - 1
            If GetTabRect(i).Contains(x, y) Then Return TabPages(i)
        Next i
        Return Nothing
    End Function
End Class
