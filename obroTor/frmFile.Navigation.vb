' Handles navigation in the file form. A tree selection picks which list view is shown (search
' results, favorites or the main list), applies the shared display mode to it and then loads the
' node's contents. The tree helpers re-run themselves on the UI thread through Invoke before
' touching nodes. CreateListView builds a tbListView's columns and handlers according to the node
' type. OpenSelectedItem either enters a folder, or downloads the chosen file into m_LocalPath and
' opens it.
Imports System.IO
Imports Welmero.CoreFoundation

Partial Public Class frmFile
    Inherits frmFileBase

    ''' <summary>
    ''' List shown for FileSearch nodes.
    ''' </summary>
    Private mSearchListView As Welmero.Components.tbListView
    ''' <summary>
    ''' List shown for MyFavorite nodes, refreshed through UpdateThumbnailOther after each
    ''' selection.
    ''' </summary>
    Private mThumbnail As Welmero.Components.tbListView

    ''' <summary>
    ''' Shared view mode; it is applied to whichever list becomes active and to every list built by
    ''' CreateListView.
    ''' </summary>
    Private m_ListViewDisplay As View
    ''' <summary>
    ''' Local folder that OpenSelectedItem downloads files into before opening them.
    ''' </summary>
    Private m_LocalPath As String

#Region "INSTANCE_FUNCTION" '实例函数

    ''' <summary>
    ''' Each branch except Document, FileSharing and Video switches list and repaints only when the
    ''' node type differs from mTreeNodeType. Selecting another node of the same type therefore only
    ''' reloads content.
    ''' </summary>
    Private Sub treeView_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Dim type As TreeNodeType
        Dim hasChildNode As Boolean

        type = GetTypeByPath(e.Node)

        Select Case type
            Case TreeNodeType.FileSearch
                If type <> Me.mTreeNodeType Then
                    Me.mTreeNodeType = type
                    If Me.mSearchListView.View <> Me.m_ListViewDisplay Then
                        Me.mSearchListView.View = Me.m_ListViewDisplay
                    End If
                    Me.Refresh()
                    Me.mSearchListView.BringToFront()
                End If
                ' Content is reloaded on every selection, including repeats of the same type.
                Me.SelectFileFinished(e.Node, True, False)

            Case TreeNodeType.MyFavorite
                If type <> Me.mTreeNodeType Then
                    Me.mTreeNodeType = type
                    If Me.mThumbnail.View <> Me.m_ListViewDisplay Then
                        Me.mThumbnail.View = Me.m_ListViewDisplay
                    End If
                    Me.Refresh()
                    Me.mThumbnail.Focus()
                End If
                Me.SelectFileFinished(e.Node, True, False)
                ' BeginInvoke queues the thumbnail refresh to run after this event handler
                ' returns, so the selection completes first.
                Me.BeginInvoke(New UpdateThumbnailOtherCallback(AddressOf UpdateThumbnailOther), Me.mThumbnail)

            ' These types hand everything to ProcMediaFile and do not update mTreeNodeType here.
            Case TreeNodeType.FileSharing, TreeNodeType.Video
                Me.ProcMediaFile(type, e.Node)
                Me.GetCurrentListView().Focus()

            Case Else
                ' Document nodes return early, so they skip both the view switch and the tree
                ' loading below.
                If type = TreeNodeType.Document Then
                    Me.ProcDocumentFile(TreeNodeType.Document, e.Node)
                    Exit Sub
                End If

                If type <> Me.mTreeNodeType Then
                    Me.mTreeNodeType = type
                    If Me.mListView.View <> Me.m_ListViewDisplay Then
                        Me.mListView.View = Me.m_ListViewDisplay
                    End If
                    Me.Refresh()
                    Me.mListView.Focus()
                End If

                If Me.mTreeNodeType = TreeNodeType.UserApp OrElse Me.mTreeNodeType = TreeNodeType.SystemApp Then
                    '应用程序双击时择列表无效, 添加不响应错误 .safari等
                End If

                ' The flag becomes True when the node has no children, or a single child with
                ' empty text, which the code treats the same as none. For example, a node holding
                ' one child with Text "" yields True; a node with two children yields False.
                hasChildNode = False
                If e.Node.Nodes.Count = 0 Then
                    hasChildNode = True
                ElseIf e.Node.Nodes.Count = 1 Then
                    If e.Node.Nodes(0).Text.Length = 0 Then hasChildNode = True
                End If

                Me.UpdateTreeNodeAsync(e.Node, True, hasChildNode)
        End Select
    End Sub

    ''' <summary>
    ''' Off the UI thread this calls itself again synchronously through Invoke. InitTreeNode runs
    ''' before the node is attached to its parent.
    ''' </summary>
    Public Sub AddTreeNode(ByVal node As TreeNode, ByVal subNode As TreeNode)
        If InvokeRequired Then
            Me.Invoke(New AddTreeNodeCallback(AddressOf AddTreeNode), node, subNode)
        Else
            Me.InitTreeNode(subNode)
            node.Nodes.Add(subNode)
            ' DoEvents lets the tree repaint while nodes arrive one at a time.
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Batch version of AddTreeNode, marshalled the same way, with layout suspended for the whole
    ''' batch.
    ''' </summary>
    Public Sub AddTreeNodeList(ByVal node As TreeNode, ByVal subNodeList As List(Of TreeNode))
        Dim dLine As TreeNode
        Dim n As TreeNode

        If InvokeRequired Then
            Me.Invoke(New AddTreeNodeListCallback(AddressOf AddTreeNodeList), node, subNodeList)
        Else
            Me.tvwLeft.SuspendLayout()

            If Me.mfrmType = FileFormType.FileSharing OrElse Me.mfrmType = FileFormType.Video Then

                ' For sharing and video forms the full name is kept in the tooltip, and the
                ' visible text is passed through Common.StringFormat with 16.
                For Each n In subNodeList
                    n.ToolTipText = n.Text
                    n.Text = Common.StringFormat(n.Text, 16, True)
                Next
            End If

            ' Here the nodes are attached before InitTreeNode runs, the reverse of the order in
            ' AddTreeNode.
            node.Nodes.AddRange(subNodeList.ToArray)

            For Each dLine In subNodeList
                Me.InitTreeNode(dLine)
            Next

            Me.tvwLeft.ResumeLayout()
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Removes every child of the node, on the UI thread.
    ''' </summary>
    Private Sub ClearTreeNodeCount(ByVal e As TreeNode)
        If Me.InvokeRequired Then
            Me.Invoke(New ClearTreeNodeCountCallback(AddressOf ClearTreeNodeCount), e)
        Else
            e.Nodes.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Find with True searches all descendants of the selected node by Name, which holds the path.
    ''' Only the first match is renamed. The tree must have a selected node, and the call runs on
    ''' the caller's thread.
    ''' </summary>
    Public Sub UpdateTreeNode(ByVal srcPath As String, ByVal desPath As String)
        Dim node As TreeNode()

        node = Me.tvwLeft.SelectedNode.Nodes.Find(srcPath, True)
        If node IsNot Nothing AndAlso node.Length > 0 Then
            node(0).Name = desPath
            node(0).Text = System.IO.Path.GetFileName(desPath)
        End If
    End Sub


    ''' <summary>
    ''' Reuses the given list view or creates a new one, and wipes its items and columns. The name
    ''' column is 200 wide for FileSystem and UDisk, 290 for Document and Video, and 170 otherwise.
    ''' </summary>
    Private Function CreateListView(ByVal treeType As TreeNodeType, ByVal smallImageList As ImageList, ByVal largeImageList As ImageList, Optional ByVal tbListView As Welmero.Components.tbListView = Nothing, Optional ByVal allowDrag As Boolean = True) As Welmero.Components.tbListView
        Dim nameWidth As Integer
        Dim control As Welmero.Components.tbListView

        If tbListView Is Nothing Then tbListView = New Welmero.Components.tbListView
        nameWidth = 170

        If Me.mfrmType = FileFormType.FileSystem OrElse _
            Me.mfrmType = FileFormType.UDisk Then
            nameWidth = 200
        Else
            If Me.mfrmType = FileFormType.Document OrElse Me.mfrmType = FileFormType.Video Then
                nameWidth = 290
            End If
        End If

        tbListView.SuspendLayout()

        control = tbListView
        control.Items.Clear()
        control.Columns.Clear()
        control.View = Me.m_ListViewDisplay
        control.GridLines = False
        control.FullRowSelect = True
        control.HideSelection = False
        control.MultiSelect = True
        control.LabelEdit = True
        control.SmallImageList = smallImageList
        control.LargeImageList = largeImageList
        control.Dock = DockStyle.Fill
        control.BorderStyle = BorderStyle.None
        control.AllowDrop = True
        control.BackColor = Color.White
        control.Columns.Add("text_Name_c", "text_Name_c", nameWidth, HorizontalAlignment.Left, -1)
        control.Columns.Add("text_Kind_c", "text_Kind_c", 80, HorizontalAlignment.Right, -1)
        ' Zero-width column, kept so that the following columns keep their indexes.
        control.Columns.Add("", "", 0, HorizontalAlignment.Left, -1)
        control.Columns.Add("text_DateModified_c", "text_DateModified_c", 150, HorizontalAlignment.Right, -1)

        ' Sharing forms get four columns; all others get a fifth, 150 wide.
        If Me.mfrmType <> FileFormType.FileSharing Then
            control.Columns.Add("", "", 150, HorizontalAlignment.Left, -1)
        End If

        control = Nothing

        ' Every handler is removed first so that a reused list view never ends up with duplicate
        ' subscriptions. Removing a handler that was never added has no effect.
        RemoveHandler tbListView.AfterLabelEdit, AddressOf lvw_AfterLabelEdit
        RemoveHandler tbListView.DoubleClick, AddressOf lvw_DoubleClick
        RemoveHandler tbListView.DragDrop, AddressOf lvw_DragDrop
        RemoveHandler tbListView.DragEnter, AddressOf lvw_DragEnter
        RemoveHandler tbListView.ItemDrag, AddressOf lvw_ItemDrag
        RemoveHandler tbListView.SelectedIndexChanged, AddressOf lvw_SelectedIndexChanged
        RemoveHandler tbListView.BeforeLabelEdit, AddressOf lvw_BeforeLabelEdit

        AddHandler tbListView.BeforeLabelEdit, AddressOf lvw_BeforeLabelEdit

        ' Search and favorite lists get no drag-and-drop handlers. Other lists accept drops, and
        ' start drags only when allowDrag is True.
        Select Case treeType
            Case TreeNodeType.FileSearch
                AddHandler tbListView.AfterLabelEdit, AddressOf lvw_AfterLabelEdit
                AddHandler tbListView.DoubleClick, AddressOf lvw_DoubleClick
                AddHandler tbListView.SelectedIndexChanged, AddressOf lvw_SelectedIndexChanged

            Case TreeNodeType.MyFavorite
                AddHandler tbListView.AfterLabelEdit, AddressOf lvw_AfterLabelEdit
                AddHandler tbListView.DoubleClick, AddressOf lvw_DoubleClick
                AddHandler tbListView.SelectedIndexChanged, AddressOf lvw_SelectedIndexChanged

            Case Else
                AddHandler tbListView.AfterLabelEdit, AddressOf lvw_AfterLabelEdit
                AddHandler tbListView.DoubleClick, AddressOf lvw_DoubleClick
                AddHandler tbListView.DragDrop, AddressOf lvw_DragDrop
                AddHandler tbListView.DragEnter, AddressOf lvw_DragEnter
                If allowDrag Then
                    AddHandler tbListView.ItemDrag, AddressOf lvw_ItemDrag
                End If
                AddHandler tbListView.SelectedIndexChanged, AddressOf lvw_SelectedIndexChanged
        End Select

        tbListView.ResumeLayout()

        Return tbListView
    End Function


    'Hours 3600
    'Minutes 60
    'Seconds 1
    Private Function FormatDuration(ByVal seconds As Integer) As String
        Dim hours As Integer, minutes As Integer, secs As Integer
        Dim duration As String

        duration = String.Empty

        ' Example: 3725 gives hours 1, minutes (3725-3600)\60 = 2 and secs 5, so the result is
        ' "01小时02分05". Hours are not capped, so 360000 seconds gives "100小时00分00".
        hours = seconds \ 3600
        minutes = (seconds - hours * 3600) \ 60
        secs = seconds - (hours * 3600) - (minutes * 60)

        duration &= hours.ToString.PadLeft(2, "0"c) & "小时"
        duration &= minutes.ToString.PadLeft(2, "0"c) & "分"
        duration &= secs.ToString.PadLeft(2, "0"c)
        Return duration
    End Function

    ''' <summary>
    ''' Only the first selected item is used; its Name holds the device path.
    ''' </summary>
    Private Sub OpenSelectedItem(ByVal lvw As ListView)
        Dim item As ListViewItem
        Dim path As String
        Dim deviceFile As WatcherFileInfo
        Dim files As List(Of String)
        Dim filename As String
        Dim msg As MessageForm

        If lvw.SelectedItems.Count = 0 Then
            Return
        End If

        path = lvw.SelectedItems(0).Name
        item = lvw.SelectedItems(0)

        ' A favorite folder opens only if the path still exists on the device. Either way the
        ' method stops here.
        If Me.mTreeNodeType = TreeNodeType.MyFavorite AndAlso item.Tag = Welmero.Components.ListViewItemType.Folder Then
            If Me.mDevice.Exists(path) Then
                Me.OpenFavoriteFolder(path)
            End If
            Return
        End If

        If Me.mTreeNodeType = TreeNodeType.FileSearch Then
            If item.Tag = Welmero.Components.ListViewItemType.Folder Then
                Me.EnterFolder(path)
                Return
            End If
        End If

        ' Folders from any other list are entered rather than downloaded.
        If item.Tag = Welmero.Components.ListViewItemType.Folder Then
            Me.EnterFolder(path)
            Return
        End If

        ' The local target is m_LocalPath plus the file name part of the device path.
        filename = System.IO.Path.Combine(Me.m_LocalPath, System.IO.Path.GetFileName(item.Name))

        ' A locked local copy cannot be replaced, so the user is told and nothing is downloaded.
        If IsFileInUse(filename) Then
            msg = New MessageForm(Me.Language, MessageInfoType.OK, String.Format("", item.Text), False)
            msg.ShowDialog(Me)
            Return
        End If

        Try
            ' The old copy is deleted so that the download writes a fresh file; File.Delete does
            ' not throw when the file is absent. Any other failure aborts.
            File.Delete(filename)
        Catch ex As Exception
            msg = New MessageForm(Me.Language, MessageInfoType.OK, String.Format("", item.Name), False)
            msg.ShowDialog(Me)
            Return
        End Try

        files = New List(Of String)
        deviceFile = New WatcherFileInfo()
        files.Add(item.Name)
        deviceFile.FileOniPhone = item.Text

        ' Downloads this one file into m_LocalPath.
        Me.DownLoadToPC(Me.m_LocalPath, files, String.Empty, False, True, Nothing)

        deviceFile.FileOnPC = filename
        ' If the download was cancelled, the file is not opened.
        If Me.mCancel Then
            Return
        End If

        Try
            ' Opens the file with its associated program. If that throws, Common.OpenExplorer is
            ' called with the same path.
            Process.Start(filename)
        Catch ex As Exception
            Common.OpenExplorer(filename)
        End Try
    End Sub

    ''' <summary>
    ''' Tries to open the file for writing and closes it at once. Any exception, including denied
    ''' access or a read-only file, counts as in use. A missing file returns False.
    ''' </summary>
    Private Function IsFileInUse(ByVal fileName As String) As Boolean
        Dim inUse As Boolean
        Dim stream As FileStream

        inUse = False

        If File.Exists(fileName) Then
            Try
                stream = File.OpenWrite(fileName)
                stream.Close()
                stream = Nothing
            Catch ex As Exception
                inUse = True
            End Try
        End If

        Return inUse
    End Function

#End Region

End Class
