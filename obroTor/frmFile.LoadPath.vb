' Loads one device folder into the form's left tree and current list view, then relabels
' application folders with their display names. LoadPathInfoAndListViewItems finds the tree node
' for a ThreadPara, chooses a file-service handle and device path, and enumerates the entries. It
' collects child tree nodes and list items, then fills the list and the tree and calls
' EnumerationDir. The helper methods re-invoke themselves through Invoke when called off the UI
' thread. Finishing a load removes its entry from mLoadThreadsByPath.
Imports System.IO
Imports System.Web
Imports System.Threading
Imports Welmero.Device
Imports Welmero.CoreFoundation
Partial Public Class frmFile
    Inherits frmFileBase

    ''' <summary>
    ''' Load threads keyed by ThreadPara.Path; an entry is removed only by a load whose param.Name
    ''' equals the stored thread's Name, so a finishing load cannot drop another thread registered
    ''' for the same path.
    ''' </summary>
    Private mLoadThreadsByPath As Dictionary(Of String, Thread)
    Private mCurrentView As View
    ''' <summary>
    ''' Small list icons keyed by path; AddTreeNodeImage adds a matching large image under the same
    ''' path plus "_tree".
    ''' </summary>
    Private mSmallImages As ImageList
    ''' <summary>
    ''' Small tree icons, kept apart from the list caches and filled by UpDateTreeNodeImageList.
    ''' </summary>
    Private mTreeSmallImages As ImageList
    Private mTreeLargeImages As ImageList
    ''' <summary>
    ''' Combined with the current list view's View to decide whether new list items get big icons.
    ''' </summary>
    Private mIconView As View

    ''' <summary>
    ''' Runs on the UI thread, marshalling itself there when needed. If e.Path is the device root,
    ''' each child node's Name is resolved directly. If e.Path contains the user application folder,
    ''' each child's ".itunesmetadata.plist" files are resolved instead. List items are updated at
    ''' once, but tree renames are batched.
    ''' </summary>
    Private Sub EnumerationDir(ByVal e As ThreadPara, ByVal nodeDir As TreeNode)
        If Me.InvokeRequired Then
            Dim args As New EnumerationDirEventArgs(AddressOf EnumerationDir)
            Dim arr(1) As Object
            arr(0) = e
            arr(1) = nodeDir
            Me.Invoke(args, arr)
            Return
        End If

        Dim fileName As String = String.Empty
        Dim fileNametemp As String = String.Empty
        Dim dictFullPath As New Dictionary(Of TreeNode, String)
        If e.Path = mDevice.iPath.Path Then
            For Each node As TreeNode In nodeDir.Nodes
                If nodeDir.Nodes.Count > 0 Then
                    If GetAppDisplayName(node.Name, fileName, fileNametemp, e.LoadDetail) Then
                        If node.Text <> fileName Then
                            dictFullPath.Add(node, fileName)
                        End If
                        ' The list item is keyed by the node's Name and changed immediately,
                        ' unlike the tree text, which waits for a batch flush.
                        If e.LoadDetail AndAlso mListView.Items.ContainsKey(node.Name) Then
                            Dim listViewItem As ListViewItem = mListView.Items(node.Name)
                            listViewItem.Text = fileName
                            UpdateListViewItemInfo(listViewItem, node.Name, fileNametemp)
                        End If
                    End If
                    ' Renames are applied once the batch reaches 15 entries: when the 15th is
                    ' added, 15 Mod 15 = 0, so all 15 texts are set and the dictionary is emptied.
                    ' A count of 0 also passes, but then there is nothing to flush.
                    If dictFullPath.Count Mod 15 = 0 Then
                        For Each tvnode As TreeNode In dictFullPath.Keys
                            tvnode.Text = dictFullPath(tvnode)
                        Next
                        dictFullPath.Clear()
                    End If
                    ' The method runs on the UI thread, so this lets the form repaint between
                    ' children.
                    Application.DoEvents()
                End If
            Next
            ' Applies the remaining renames, fewer than 15, left after the last full batch.
            For Each tvnode As TreeNode In dictFullPath.Keys
                tvnode.Text = dictFullPath(tvnode)
            Next
        ElseIf e.Path.Contains(mDevice.iPath.UserApplictionFolder) Then
            For Each node As TreeNode In nodeDir.Nodes
                If nodeDir.Nodes.Count > 0 Then
                    Dim strPath() As String = mDevice.GetFiles(node.Name, True)
                    For Each str As String In strPath
                        ' The match ignores case, so an upper-case extension also counts.
                        If str.ToLower.EndsWith(".itunesmetadata.plist") Then
                            Dim fullPath As String = node.Name & "/" & str
                            If GetAppDisplayName(fullPath, fileName, fileNametemp, e.LoadDetail) Then
                                If node.Text <> fileName Then
                                    dictFullPath.Add(node, fileName)
                                End If
                                If e.LoadDetail AndAlso mListView.Items.ContainsKey(node.Name) Then
                                    Dim listViewItem As ListViewItem = mListView.Items(node.Name)
                                    listViewItem.Text = fileName
                                    UpdateListViewItemInfo(listViewItem, fullPath, fileNametemp)
                                End If
                            End If
                        End If
                        ' Same batching as the root branch, checked after every file of the child
                        ' rather than once per child.
                        If dictFullPath.Count Mod 15 = 0 Then
                            For Each tvnode As TreeNode In dictFullPath.Keys
                                tvnode.Text = dictFullPath(tvnode)
                            Next
                            dictFullPath.Clear()
                        End If
                    Next
                End If
                Application.DoEvents()
            Next
            ' Flushes what is left of the last partial batch.
            For Each tvnode As TreeNode In dictFullPath.Keys
                tvnode.Text = dictFullPath(tvnode)
            Next
        End If
        dictFullPath.Clear()
        dictFullPath = Nothing
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' isDirectory arrives as a string and goes through CBool, so it must be a Boolean or numeric
    ''' string or the conversion throws. Only the small-image key is checked, so an existing small
    ''' icon also stops the large image from being added.
    ''' </summary>
    Private Sub AddTreeNodeImage(ByVal path As String, ByVal isDirectory As String)
        If Me.InvokeRequired Then
            Dim args As New UpdateImageListEventArgs(AddressOf AddTreeNodeImage)
            Dim arr(1) As Object
            arr(0) = path
            arr(1) = isDirectory
            Me.Invoke(args, arr)
            Return
        End If
        If Not mSmallImages.Images.ContainsKey(path) Then
            Dim icon As System.Drawing.Icon = SystemIcon.GetFileIcon(path, False, CBool(isDirectory))
            Dim largeIcon As System.Drawing.Icon = SystemIcon.GetFileIcon(path, True, CBool(isDirectory))
            ' The large icon is scaled to the large list's ImageSize before it is stored.
            Dim largeImage As Image = New Bitmap(largeIcon.ToBitmap, mLargeImages.ImageSize)
            mSmallImages.Images.Add(path, icon)
            mLargeImages.Images.Add(path & "_tree", largeImage)
        End If
    End Sub


    ''' <summary>
    ''' Same as AddTreeNodeImage, but it fills the tree caches so tree and list icons stay separate.
    ''' </summary>
    Private Sub UpDateTreeNodeImageList(ByVal path As String, ByVal isDirectory As String)
        If Me.InvokeRequired Then
            Dim args As New UpdateImageListEventArgs(AddressOf UpDateTreeNodeImageList)
            Dim arr(1) As Object
            arr(0) = path
            arr(1) = isDirectory
            Me.Invoke(args, arr)
            Return
        End If
        If Not mTreeSmallImages.Images.ContainsKey(path) Then
            Dim icon As System.Drawing.Icon = SystemIcon.GetFileIcon(path, False, CBool(isDirectory))
            Dim largeIcon As System.Drawing.Icon = SystemIcon.GetFileIcon(path, True, CBool(isDirectory))
            Dim largeImage As Image = New Bitmap(largeIcon.ToBitmap, mTreeLargeImages.ImageSize)
            mTreeSmallImages.Images.Add(path, icon)
            mTreeLargeImages.Images.Add(path & "_tree", largeImage)
        End If
    End Sub


    ''' <summary>
    ''' Runs as a thread body with a ThreadPara. It enumerates param.Path on the device, optionally
    ''' rebuilds the child tree nodes (LoadTreeNode) and the list contents (LoadDetail), then
    ''' relabels application nodes. Any failure is logged, not thrown.
    ''' </summary>
    Private Sub LoadPathInfoAndListViewItems(ByVal o As Object)
        Try
            ' A late-bound conversion from Object; a wrong type throws, and the outer Catch logs
            ' it.
            Dim param As ThreadPara = o
            If param Is Nothing Then
                Exit Sub
            End If
            If String.IsNullOrEmpty(param.Path) Then
                param.Path = "path"
            End If
            If Not mDevice.IsConnected Then
                Exit Sub
            End If
            Dim treeView As TreeView = Me.tvwLeft
            If treeView Is Nothing Then
                Exit Sub
            End If
            ' Searches every tree level by key. The same key can occur under several parents, so
            ' the FullPath test below picks the one this load was started for.
            Dim findNodes() As TreeNode = treeView.Nodes.Find(param.Path, True)
            If findNodes.Length = 0 Then
                Exit Sub
            End If
            Dim nodeCurrent As TreeNode = Nothing
            For Each node As TreeNode In findNodes
                '过滤其它树节点
                If node.FullPath = param.FullPath Then
                    nodeCurrent = node
                    Exit For
                End If
            Next
            If nodeCurrent Is Nothing Then
                Exit Sub
            End If
            Dim treeNodeType As TreeNodeType = TreeNodeType.Other
            If nodeCurrent.Tag IsNot Nothing AndAlso TypeOf nodeCurrent.Tag Is TreeNodeType Then
                treeNodeType = CType(nodeCurrent.Tag, TreeNodeType)
                ' A Document node below the file-sharing folder is handled as FileSharing for the
                ' handle lookup.
                If param.Path.StartsWith(iPath.FileSharingFolder) AndAlso treeNodeType = TreeNodeType.Document Then
                    treeNodeType = TreeNodeType.FileSharing
                End If
            End If
            ' Paired with the ResumeLayout after the inner Try, which still runs because the inner
            ' Catch does not rethrow.
            tvwLeft.SuspendLayout()
            Try
                If param.LoadTreeNode Then
                    TreeViewNodeClear(nodeCurrent)
                End If
                Dim lstfolder As New List(Of TreeNode)
                Dim filelist As New List(Of ListViewItem)
                Dim fileListDoc As New List(Of ListViewItem)
                ' The handle comes from the node's type, but the form-level mTreeNodeType below
                ' can replace it (Computer) or map the path (Document, FileTransfer).
                Dim afcHandle As IntPtr = GetAfcHandleByType(treeNodeType)
                Dim path As String = param.Path

                Select Case Me.mTreeNodeType
                    Case TreeNodeType.Computer '我的电脑
                        afcHandle = mDevice.DefaultAfcHandle
                    Case TreeNodeType.CameraRoll '相机胶卷
                    Case TreeNodeType.MultiMedia
                    Case TreeNodeType.Document, TreeNodeType.FileTransfer
                        path = FileTransferGetAppPath(param.Path)
                End Select
                Dim currListView As ListView = Me.GetCurrentListView
                Dim strPath() As String = mDevice.GetFiles(afcHandle, path, True)
                Dim fs As String
                For Each f As String In strPath
                    ' Avoids a doubled separator: path "/Documents/" with f "a.mp3" gives
                    ' "/Documents/a.mp3", and path "/" gives "/a.mp3".
                    fs = path.TrimEnd("/"c) & "/" & f
                    Dim iinfo As iPhoneFileInfo = Nothing
                    ' Tree nodes are created only for directories and only when the tree is being
                    ' rebuilt. iinfo is filled by this call and decides below whether a list item
                    ' is made.
                    If mDevice.IsDirectory(afcHandle, fs, iinfo) AndAlso param.LoadTreeNode Then
                        Dim node As TreeNode = Me.CreateTreeNode(fs, f, treeNodeType)
                        lstfolder.Add(node)
                    End If
                    If param.LoadDetail AndAlso iinfo IsNot Nothing Then
                        Dim bigIcon As Boolean = False
                        ' Big icons are used only when mIconView is Tile or LargeIcon and either
                        ' it or the current view is LargeIcon. Tile with a non-LargeIcon view
                        ' gives small icons.
                        If mIconView <> View.Tile AndAlso mIconView <> View.LargeIcon Then
                            bigIcon = False
                        ElseIf currListView.View = View.LargeIcon OrElse mIconView = View.LargeIcon Then
                            bigIcon = True
                        End If
                        Dim lsvItem As ListViewItem = Me.CreateListviewItem(fs, iinfo, bigIcon, False, False, "")
                        ' Directories go to filelist, which is added to the view before
                        ' fileListDoc, so folders are listed ahead of files.
                        If iinfo.isDirectory Then
                            filelist.Add(lsvItem)
                        Else
                            ' In Document forms, files matching the sharing type's extensions are
                            ' inserted at the front, reversing their order. For MyMusic,
                            ' enumerating a.mp3, b.txt, c.m4a gives c.m4a, a.mp3, b.txt. Continue
                            ' For skips the Add below and the DoEvents call.
                            If Me.mfrmType = FileFormType.Document Then
                                Select Case mCurrentSharingType
                                    Case FileSharingType.MyMusic
                                        If fs.ToLower.EndsWith(".mp3") OrElse fs.ToLower.EndsWith(".m4a") Then
                                            fileListDoc.Insert(0, lsvItem)
                                            Continue For
                                        End If
                                    Case FileSharingType.MyPicture
                                        If fs.ToLower.EndsWith(".jpg") Then
                                            fileListDoc.Insert(0, lsvItem)
                                            Continue For
                                        End If
                                    Case FileSharingType.DataCaDemonstration
                                        If fs.ToLower.EndsWith(".html") Then
                                            fileListDoc.Insert(0, lsvItem)
                                            Continue For
                                        End If
                                    Case FileSharingType.DataExploitInsure
                                        If fs.ToLower.EndsWith(".html") OrElse fs.ToLower.EndsWith(".htm") Then
                                            fileListDoc.Insert(0, lsvItem)
                                            Continue For
                                        End If
                                    Case FileSharingType.MyVideo
                                        If fs.ToLower.EndsWith(".mp4") OrElse fs.ToLower.EndsWith(".m4v") Then
                                            fileListDoc.Insert(0, lsvItem)
                                            Continue For
                                        End If
                                End Select
                            End If
                            fileListDoc.Add(lsvItem)
                        End If
                    End If
                    ' The message pump is only run while enumerating for a go-to-path request.
                    If param.IsGoToPath Then
                        Application.DoEvents()
                    End If
                Next
                Dim docFolder As String = "/Documents/"
                ' For MyVideo the exact path "/Documents" (no trailing slash) also gets a second
                ' listing of "/Documents/", to add files the first pass did not produce.
                If Me.mfrmType = FileFormType.Document AndAlso mCurrentSharingType = FileSharingType.MyVideo AndAlso path = "/Documents" AndAlso mDevice.Exists(afcHandle, docFolder) Then
                    Dim strSubPath() As String = mDevice.GetFiles(afcHandle, docFolder, True)
                    For Each subFile As String In strSubPath
                        Dim fsdoc As String = docFolder.TrimEnd("/"c) & "/" & subFile
                        Dim iinfoDoc As iPhoneFileInfo = Nothing
                        ' The loop above has listed this folder already; only files it left out are added.
                        If Not mDevice.IsDirectory(afcHandle, fsdoc, iinfoDoc) AndAlso Not fileListDoc.Exists(Function(i) i.Name = fsdoc) Then
                            ' Unlike the main loop, icon size here depends only on the current
                            ' list view being LargeIcon.
                            Dim lstViewItem As ListViewItem = Me.CreateListviewItem(fsdoc, iinfoDoc, currListView.View = View.LargeIcon, False, False, "")
                            fileListDoc.Add(lstViewItem)
                        End If
                    Next
                End If
                ' The list is cleared and refilled in one layout pass. Status labels are kept when
                ' the form's node type is Document.
                If param.LoadDetail Then
                    If Me.mTreeNodeType <> TreeNodeType.Document Then
                        Me.ClearStatusLabelItems()
                    End If
                    currListView.SuspendLayout()
                    Me.ClearListView(currListView)
                    Me.InfoOper()
                    Me.AddListViewItem(currListView, filelist)
                    Me.AddListViewItem(currListView, fileListDoc)
                    currListView.ResumeLayout()
                    Me.UpdateListViewItemCount(filelist.Count + fileListDoc.Count)
                End If
                Me.UpdateShowButtonStatus("")
                Me.UpdateButtonStatus()
                If param.LoadTreeNode Then
                    Me.AddTreeNodeList(nodeCurrent, lstfolder)
                End If
                If param.LoadDetail AndAlso mCurrentView = View.LargeIcon Then
                    ' Posted with BeginInvoke, so thumbnail loading runs later on the UI thread
                    ' instead of delaying this load.
                    Me.BeginInvoke(New LoadTbThumbnailsEventArgs(AddressOf Me.UpdateThumbnailOther), currListView)
                End If
                ' Called after AddTreeNodeList so the freshly added child nodes are there to
                ' relabel.
                EnumerationDir(param, nodeCurrent)
                If mLoadThreadsByPath.ContainsKey(param.Path) Then
                    Dim tmpthread As Thread = mLoadThreadsByPath.Item(param.Path)
                    If tmpthread.Name = param.Name Then
                        mLoadThreadsByPath.Remove(param.Path)
                    End If
                End If
                ControlStatusChangedCall()
            Catch ex As Exception
                Common.Log("LoadPathInfoAndListViewItems" & ex.ToString)
                Try
                    FullControlRefresh()
                Catch ex2 As Exception
                End Try
            End Try
            tvwLeft.ResumeLayout()
        Catch ex As Exception
            Common.Log("LoadPathInfoAndListViewItems" & ex.ToString)
        End Try
    End Sub
End Class
