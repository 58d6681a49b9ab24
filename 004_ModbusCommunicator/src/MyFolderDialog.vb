' Presents the local file system as a folder tree inside a TreeView that starts hidden. Drives
' become root nodes, and each folder node stores its full path in Tag. Folders are loaded one
' level at a time. A node whose folder has subfolders gets a "Loading..." child, which AfterSelect
' swaps for the real subfolders. Init_DirListBox or SelDirFullPath must run first to fill the tree
' and, for Init_DirListBox, make it visible.
Imports System.IO
Class MyFolderDialog
    Inherits TreeView

    Public Sub New()
        Me.Visible = False

    End Sub

    ''' <summary>
    ''' Returns True whenever it finishes, because errors from drives and folders are swallowed or
    ''' shown rather than returned.
    ''' </summary>
    Public Function Init_DirListBox() As Boolean

        'Populate the root nodes of the tree view with all all
        'local drives available on this computer
        Nodes.Clear()

        Dim bRetCode = False


        'Add all drives to the list
        AddAllLocalDrives()

        'Add the directory tree 
        For Each TNode As TreeNode In Nodes
            Try
                AddAllFolders(TNode, CStr(TNode.Tag))
            Catch e As Exception
                'Ignore errors
            End Try
        Next

        'This function's a'okay
        bRetCode = True
        Visible = True

        Return bRetCode
    End Function

    ''' <summary>
    ''' Adds one root node per drive that is ready and not a network drive, then sorts the roots.
    ''' The drive name (for example "C:\") is both the node text and its Tag.
    ''' </summary>
    Private Function AddAllLocalDrives() As Boolean
        Dim bRetCode = False
        Try
            Dim LocalDrives() As DriveInfo
            LocalDrives = DriveInfo.GetDrives()
            For Each localDrive In LocalDrives
                'Don't add a drive if it's not available, or if it's
                'a mapped network drive
                Try
                    If localDrive.IsReady _
                        And localDrive.DriveType <> DriveType.Network Then
                        Dim MyTreeNode As TreeNode = Nodes.Add(localDrive.Name)
                        MyTreeNode.Tag = localDrive.Name
                    End If
                Catch e As Exception
                    'Ignore errors
                End Try
            Next

            Sort()
            bRetCode = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return bRetCode
    End Function

    ''' <summary>
    ''' Returns False only when listing FolderPath itself fails. A subfolder that fails is skipped
    ''' after its node may already have been added.
    ''' </summary>
    Private Function AddAllFolders(ByVal TNode As TreeNode, _
                                      ByVal FolderPath As String) As Boolean
        'Adds all main folders residing in the passed TreeNode's folder name
        Dim bRetCode = False

        Try
            For Each SubFolder As String In Directory.GetDirectories(FolderPath)
                Try
                    ' Node text is the part after the last backslash, so "C:\Data\Logs" shows as
                    ' "Logs".
                    Dim myNode As TreeNode = TNode.Nodes.Add _
                                             (SubFolder.Substring( _
                                            SubFolder.LastIndexOf("\"c) + 1))

                    myNode.Tag = SubFolder

                    ' The placeholder lets the node show as expandable without loading its
                    ' contents.
                    If Directory.GetDirectories(SubFolder).Length > 0 Then
                        ' This folder has children.
                        ' Add the temporary <Loading...> node.
                        myNode.Nodes.Add("Loading...")
                    End If
                Catch e As Exception
                    'Ignore errors
                End Try
            Next

            bRetCode = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Return bRetCode
    End Function

    ''' <summary>
    ''' Rebuilds the tree and opens the given path. Under the matching drive, only the chain of
    ''' nodes on the path is added, plus the children of the last folder.
    ''' </summary>
    Public Sub SelDirFullPath(ByVal percorsocompleto As String)
        Dim i As Integer = 0, DirStop, DirRoot As String
        Dim NodoEsplora As TreeNode = TopNode
        Cursor = Cursors.WaitCursor
        BeginUpdate()
        Nodes.Clear()
        'tree look up
        AddAllLocalDrives()
        ' Drops a trailing backslash so the split has no empty last part: "C:\Data\" becomes
        ' "C:\Data", which splits into "C:" and "Data".
        If percorsocompleto.EndsWith("\") Then percorsocompleto = Mid(percorsocompleto, 1, Len(percorsocompleto) - 1)
        DirStop = percorsocompleto
        Dim DirSplit() As String = DirStop.Split("\"c)
        ' The root becomes "C:\", so it matches the drive node text that AddAllLocalDrives sets.
        DirStop = DirSplit(0) & "\"
        DirRoot = DirStop
        'search in every folder
        For Each folder As TreeNode In Nodes
            If folder.Text = DirRoot Then
                SelectedNode = folder
                SelectedNode.Tag = DirRoot
                i = 1
                'testing for child
                While i < DirSplit.Length
                    'Add and open first directory
                    NodoEsplora = SelectedNode.Nodes.Add(DirSplit(i))
                    DirStop = DirStop & DirSplit(i)
                    ' Middle folders keep a trailing backslash and the last one doesn't. For
                    ' "C:\Data\Logs" the Tags are "C:\Data\" and "C:\Data\Logs".
                    If i < DirSplit.Length - 1 Then DirStop += "\"
                    NodoEsplora.Tag = DirStop
                    SelectedNode = NodoEsplora
                    SelectedNode.Expand()
                    i += 1
                End While
                AddAllFolders(SelectedNode, CStr(SelectedNode.Tag)) 'Addiding the children
                SelectedNode.Expand()
                Exit For
            End If
        Next
        'expand the nodes
        For Each folder As TreeNode In Nodes
            ' The other drives get only their first level of folders. The matched drive is skipped
            ' because it was filled above.
            If folder.Text <> DirRoot Then AddAllFolders(folder, CStr(folder.Tag))
        Next
        Cursor = Cursors.Default
        EndUpdate()
        Me.Select()
    End Sub

    Public Sub Treeview_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Me.AfterSelect
        ' A node with exactly one child is treated as holding the placeholder. That child is
        ' cleared and the folder is listed again from Tag.
        If SelectedNode.Nodes.Count = 1 Then
            Cursor = Cursors.WaitCursor
            BeginUpdate()
            SelectedNode.Nodes.Clear()
            AddAllFolders(SelectedNode, CStr(SelectedNode.Tag))
            Cursor = Cursors.Default
            EndUpdate()
            Me.Select()
        End If
    End Sub

    Public Sub TreeView_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles Me.NodeMouseClick
        BeginUpdate()
        ' Clicking selects the node, so expanding and clicking also go through AfterSelect.
        SelectedNode = e.Node
        EndUpdate()
        Me.Select()
    End Sub
End Class
