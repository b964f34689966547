Imports System.IO
Imports System.Threading
Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class frmFile
    Inherits frmFileBase

    Private mSearchText As String
    Private mSearchResults As List(Of String)
    Private mSearchIndex As Integer

#Region "Setup"

    Public Sub InitFileView()
        ilSmall_FS = imlSmall
        ilLarge_FS = imlLarge
        ilSmall_FileSearch = New ImageList()
        ilLarge_FileSearch = New ImageList()
        ilFileSearch = New ImageList()
        LoadFileSharingExtra()
        ' The file list's fields (the next six) all name the one file-sharing list view.
        mListviewSharing = mListFileSharing
        lvwFileSharing = mListFileSharing
        mListViewFile = mListFileSharing
        mFileListView = mListFileSharing
        lvwCenter = mListFileSharing
        lvwFile = mListFileSharing
        mListviewSearchResult = mFileSearchNode
        m_LocalPath = mTempFolder
        mThumbFolder = Path.Combine(mTempFolder, "Thumb") & Path.DirectorySeparatorChar
        mCachePath = mThumbFolder
        mListFileSharing.ContextMenuStrip = munOperate
        tvwLeft.ImageList.Images.Add("FileSharing", DrawIcon("", True, 16))
        tvwLeft.ImageList.Images.Add("folder", DrawIcon("", True, 16))
        AddHandler tvwLeft.AfterSelect, AddressOf treeView_AfterSelect
        AddHandler mListFileSharing.KeyDown, AddressOf lvw_KeyDown
    End Sub

    Public Sub InitContextMenus()
        AddHandler tsmiCopyPath.Click, Sub(s, e) CopyItemPath()
        AddHandler tsmiUploadDirectory.Click, AddressOf UploadFolder_Click
        AddHandler tsmiDownLoadToPC.Click, AddressOf CopyToPCTSMI_Click
        AddHandler tsmiRefresh.Click, AddressOf RefreshFolderToolStripMenuItem_Click
        AddHandler tsmiOpenFile.Click, Sub(s, e) OpenSelectedItem(GetCurrentListView())
        AddHandler tsmiNewFolder.Click, AddressOf NewDirToolStripMenuItem_Click
        AddHandler tsmiCopyFromPC.Click, AddressOf CopyToPhoneTSMI_Click
        AddHandler tsmiDelete.Click, AddressOf DeleteTSMI_Click
        AddHandler menuUploadFiles.Click, AddressOf UploadFiles_Click
        AddHandler btnAbrot.Click, AddressOf btnAbrot_Click
        AddHandler btnRefresh.Click, AddressOf btnRefresh_Click
        AddHandler btnDelete.Click, AddressOf btnDelete_Click
        AddHandler btnUpload.Click, AddressOf btnUpload_Click
        AddHandler btnNewFolder.Click, AddressOf NewDirToolStripMenuItem_Click
        AddHandler btnGoUpControl.Click, AddressOf GoToPrevClick
        AddHandler mfrmHeadFront.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then If e.Shift Then SearchUpClick(s, e) Else SearchDownClick(s, e)
    End Sub

    Public Sub InitTitleBar()
        Me.Text = mDevice.DeviceName
    End Sub

    ''' <summary>Every package dictionary field is the one dictionary of the device's apps, keyed by identifier.</summary>
    Public Sub LoadFileSharingApps()
        mPackages = New Dictionary(Of String, FileSharingPackageInfo)
        mAppPackages = mPackages
        md_tvwFileSharingNode = mPackages
        mFileSharingPackages = mPackages
        mDictFileSharingApps = mPackages
        CloudLinks = New Dictionary(Of String, FileSharingPackageInfo)
        mThreadList = New Dictionary(Of TreeNodeType, Thread)
        mThreadImageLoaderList = New Dictionary(Of String, Thread)
        OnConnect(mDevice)
    End Sub

    Public Sub StartLoadThread()
        Dim thd As New Thread(Sub()
                                  Try
                                      ' Mono marks the window's thread once its handle is made, after Load: until then Invoke would run here.
                                      Do Until Me.InvokeRequired OrElse Me.IsDisposed
                                          Thread.Sleep(20)
                                      Loop
                                      Me.Invoke(New Action(Of Boolean)(AddressOf LoadRootNodes), False)
                                  Catch ex As Exception
                                      Common.LogException(ex.ToString())
                                  End Try
                              End Sub)
        thd.IsBackground = True
        thd.Start()
    End Sub

    Public Sub SetLoadingState(ByVal b As Boolean)
        pnlLoading.Visible = b
        If b Then pnlLoading.BringToFront()
    End Sub

    Public Sub OnRootNodesLoaded()
        SetLoadingState(False)
        EnableBtnFileSharing()
        If tvwLeft.SelectedNode Is Nothing AndAlso tvwLeft.Nodes.Count > 0 Then tvwLeft.SelectedNode = tvwLeft.Nodes(0)
        UpdateButtonStatus()
    End Sub

    Public Sub LoadNoAppPnl()
        lblNoApp.Text = "没有支持文件共享的应用"
    End Sub

    Public Sub LoadFileSharingIcons()
    End Sub

#End Region

#Region "Browse"

    Public Sub ProcMediaFile(ByVal type As TreeNodeType, ByVal node As TreeNode)
        SetFileSharingListView(type, node)
    End Sub

    Public Function GetTypeByPath(ByVal node As TreeNode) As TreeNodeType
        Return GetTreeNodeType(node)
    End Function

    ''' <summary>The device folder a node shows: an app's Documents, or the folder the node is named after.</summary>
    Private Function GetNodeFolder(ByVal node As TreeNode) As String
        If node.Parent Is Nothing Then Return Constants.GDOCUMENT_PATH
        Return node.Name
    End Function

    Public Sub PrepareFolderNode(ByVal node As TreeNode)
        mCurrentSelectPath = GetNodeFolder(node)
    End Sub

    ''' <summary>Lists the node's folder; with addNodes its subfolders become the node's children.</summary>
    Public Sub RefreshView(ByVal node As TreeNode, ByVal a1 As Boolean, ByVal addNodes As Object)
        Dim folder As String = GetNodeFolder(node)
        Dim afc As IntPtr = GetAfcHandle()
        Dim lvw As ListView = GetCurrentListView()
        Dim folders As New List(Of TreeNode)
        mCurrentSelectPath = folder
        lvw.BeginUpdate()
        lvw.Items.Clear()
        For Each name As String In mDevice.GetFiles(afc, folder, True)
            Dim full As String = folder.TrimEnd("/"c) & "/" & name
            Dim info As iPhoneFileInfo = Nothing
            If mDevice.IsDirectory(afc, full, info) Then folders.Add(CreateFolderNode(full, name, TreeNodeType.FileSharing))
            lvw.Items.Add(CreateListviewItem(full, info, IsLargeIcon(), False, False, name))
        Next
        lvw.EndUpdate()
        lvw.BringToFront()
        UpdateListViewItemCount(lvw.Items.Count)
        If CBool(addNodes) Then
            node.Nodes.Clear()
            AddTreeNodeList(node, folders)
        End If
        UpdateButtonStatus()
        If IsLargeIcon() Then Me.BeginInvoke(New UpdateThumbnailOtherCallback(AddressOf UpdateThumbnailOther), lvw)
    End Sub

    Public Sub UpdateListViewItemCount(ByVal count As Integer)
        RefreshTitle(count)
    End Sub

    Public Sub RefreshTitle(ByVal count As Integer)
        lblTitle.Text = String.Format("{0} ({1})", mDevice.DeviceName, count)
    End Sub

    Public Overloads Function CreateListviewItem(ByVal fs As Object, ByVal info As iPhoneFileInfo, ByVal bigIcon As Boolean, ByVal a3 As Boolean, ByVal a4 As Boolean, ByVal name As String) As ListViewItem
        Dim isFolder As Boolean = info IsNot Nothing AndAlso info.isDirectory
        Dim item As New ListViewItem()
        item.Name = CStr(fs)
        item.Text = name
        item.ImageKey = CStr(GetExtension(name, bigIcon, isFolder))
        item.SubItems.Add(If(isFolder OrElse info Is Nothing, "", Utility.FormatFileSize(info.st_size)))
        item.SubItems.Add("")
        item.SubItems.Add(If(info Is Nothing, "", info.st_mtime.ToString("yyyy-MM-dd HH:mm")))
        item.Tag = If(isFolder, ListViewItemType.Folder, ListViewItemType.File)
        Return item
    End Function

    ''' <summary>Image key of a file's kind (its extension, or "folder"), drawing the icon the first time.</summary>
    Public Function GetExtension(ByVal name As String, ByVal isLarge As Boolean, ByVal isFolder As Boolean) As Object
        Dim ext As String = If(isFolder, "folder", Path.GetExtension(name).ToLower())
        If ext.Length = 0 Then ext = "file"
        If Not imlSmall.Images.ContainsKey(ext) Then imlSmall.Images.Add(ext, DrawIcon(ext, isFolder, imlSmall.ImageSize.Width))
        If Not imlLarge.Images.ContainsKey(ext) Then imlLarge.Images.Add(ext, DrawIcon(ext, isFolder, imlLarge.ImageSize.Width))
        Return ext
    End Function

    Private Function DrawIcon(ByVal ext As String, ByVal isFolder As Boolean, ByVal size As Integer) As Image
        Dim bmp As New Bitmap(size, size)
        Using g As Graphics = Graphics.FromImage(bmp)
            If isFolder Then
                g.FillRectangle(Brushes.Goldenrod, 1, size \ 4, size - 2, size * 3 \ 4 - 1)
            Else
                g.FillRectangle(Brushes.White, size \ 6, 1, size * 2 \ 3, size - 2)
                g.DrawRectangle(Pens.Gray, size \ 6, 1, size * 2 \ 3, size - 2)
                If size > 16 Then g.DrawString(ext.TrimStart("."c), SystemFonts.DefaultFont, Brushes.Black, size \ 5, size \ 2)
            End If
        End Using
        Return bmp
    End Function

    Public Function IsThumbnail(ByVal name As String) As Boolean
        Select Case Path.GetExtension(name).ToLower()
            Case ".jpg", ".jpeg", ".png", ".gif", ".bmp"
                Return True
        End Select
        Return False
    End Function

    Public Sub InitTreeNode(ByVal node As TreeNode)
        node.ImageKey = "folder"
        node.SelectedImageKey = "folder"
    End Sub

    Public Function CreateFolderNode(ByVal path As String, ByVal name As String, ByVal type As TreeNodeType) As TreeNode
        Return CreateTreeNode(path, name, type)
    End Function

    Public Sub AddChildNode(ByVal parent As TreeNode, ByVal node As TreeNode)
        If parent Is Nothing OrElse parent.Nodes.ContainsKey(node.Name) Then Return
        AddTreeNodeList(parent, New List(Of TreeNode)({node}))
    End Sub

    ''' <summary>Goes into a subfolder of the folder shown.</summary>
    Public Sub EnterFolder(ByVal path As String)
        OpenFolder(path)
    End Sub

    ''' <summary>Selects the tree node of a device folder of the current app, walking down from the app's node.</summary>
    Public Function OpenFolder(ByVal path As String) As Boolean
        Dim node As TreeNode = tvwLeft.SelectedNode
        If node Is Nothing Then Return False
        Do While node.Parent IsNot Nothing
            node = node.Parent
        Loop
        If tvwLeft.SelectedNode IsNot node AndAlso Not path.StartsWith(tvwLeft.SelectedNode.Name & "/") Then tvwLeft.SelectedNode = node
        Dim current As String = GetNodeFolder(tvwLeft.SelectedNode)
        node = tvwLeft.SelectedNode
        For Each part As String In path.Substring(current.Length).Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            current = current & "/" & part
            If Not node.Nodes.ContainsKey(current) Then RefreshView(node, True, True)
            If Not node.Nodes.ContainsKey(current) Then Return False
            node = node.Nodes(current)
            tvwLeft.SelectedNode = node
        Next
        Return True
    End Function

    ''' <summary>Opens the local folder that opened files are copied to.</summary>
    Public Sub OpenFolder()
        Folder.CheckFolder(m_LocalPath)
        Common.OpenExplorer(m_LocalPath)
    End Sub

    Public Sub lvw_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        OpenSelectedItem(CType(sender, ListView))
    End Sub

    Public Sub Refresh_btn()
        Dim node As TreeNode = tvwLeft.SelectedNode
        If node Is Nothing Then
            LoadRootNodes(True)
            Return
        End If
        RefreshView(node, True, True)
    End Sub

    Public Sub ReloadTVWFolder()
        Refresh_btn()
    End Sub

    Public Sub DoGoToPrev()
        If tvwLeft.SelectedNode IsNot Nothing AndAlso tvwLeft.SelectedNode.Parent IsNot Nothing Then tvwLeft.SelectedNode = tvwLeft.SelectedNode.Parent
    End Sub

    Public Sub SetEmptyState(ByVal isEmpty As Boolean)
        ShowNoApp(isEmpty)
    End Sub

    Public Sub UpdateCurrentPath(ByVal path As String)
        mCurrentSelectPath = path
    End Sub

#End Region

#Region "State"

    Public Sub SetToolButtonState(ByVal lvw As ListView)
        UpdateButtonStatus()
    End Sub

    Public Function CheckSingleSelected() As Boolean
        Dim lvw As ListView = GetCurrentListView()
        Return lvw IsNot Nothing AndAlso lvw.SelectedItems.Count = 1
    End Function

    Public Function CheckSelected() As Boolean
        Dim lvw As ListView = GetCurrentListView()
        Return lvw IsNot Nothing AndAlso lvw.SelectedItems.Count > 0
    End Function

    Public ReadOnly Property HasSelectedItem As Boolean
        Get
            Return CheckSelected()
        End Get
    End Property

    Public Function CheckCurrentPackage() As Boolean
        Return tvwLeft.SelectedNode IsNot Nothing AndAlso GetNodeIdentifier(tvwLeft.SelectedNode).Length > 0
    End Function

    Public Function GetCurrentPackage() As Object
        If Not CheckCurrentPackage() Then Return Nothing
        Return mPackages(GetNodeIdentifier(tvwLeft.SelectedNode))
    End Function

    Public Function CheckFileSharingEnable() As Boolean
        Return CheckCurrentPackage()
    End Function

    Public Function CanRenameFileSharing() As Boolean
        Return CheckCurrentPackage()
    End Function

    Public Function CheckPackageCopyFromPC() As Boolean
        Try
            Return CheckCurrentPackage() AndAlso Clipboard.ContainsFileDropList()
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub SetUploadStatus(ByVal b As Boolean)
        pnlControl.Enabled = b
    End Sub

    Public Sub ShowInfo(ByVal text As String)
        Dim frm As New MessageForm(Me.Language, MessageInfoType.OK, text, False)
        frm.ShowDialog(Me)
    End Sub

    Public Sub btnAbrot_Click(ByVal sender As Object, ByVal e As EventArgs)
        mCancel = True
    End Sub

    Public Sub OnFileDeleted(ByVal e As FileDeleteEventArgs)
        FileDeleteHandler(e)
    End Sub

#End Region

#Region "Edit"

    ''' <summary>The device path of an entry of the folder shown.</summary>
    Public Function GetSharingFilePath(ByVal text As String) As String
        Return mCurrentSelectPath.TrimEnd("/"c) & "/" & text
    End Function

    ''' <summary>An app's node is named by its identifier; in a path it stands for the app's Documents folder.</summary>
    Public Function GetValidPath(ByVal path As String) As String
        For Each id As String In mPackages.Keys
            If path.StartsWith(id & "/") Then Return Constants.GDOCUMENT_PATH & path.Substring(id.Length)
        Next
        Return path
    End Function

    ''' <summary>The first of key, key_1, key_2 ... that names nothing in the folder.</summary>
    Public Function GetUnderLineValue(ByVal path As String, ByVal key As String) As String
        Dim afc As IntPtr = GetAfcHandle()
        Dim value As String = key
        Dim i As Integer = 0
        Do While mDevice.Exists(afc, path.TrimEnd("/"c) & "/" & value)
            i += 1
            value = key & "_" & i
        Loop
        Return value
    End Function

    Public Sub CreateFolder()
        DoCreateFolder()
    End Sub

    Public Sub BeginEditTVWNode()
        DoRename()
    End Sub

    Public Sub AddAlias(ByVal oldPath As String, ByVal newPath As String)
        UpdateTreeNode(oldPath, newPath)
    End Sub

#End Region

#Region "Transfer"

    Public Sub UploadToPhone()
        DoUpload()
    End Sub

    Public Sub UploadFolder()
        Dim dlg As New FolderBrowserDialog()
        If dlg.ShowDialog(Me) = DialogResult.OK Then UploadToPhoneThread(New List(Of String)({dlg.SelectedPath}))
    End Sub

    ''' <summary>Copies files and folders from the PC into the folder shown, on a worker thread; a name already there gets a number.</summary>
    Public Sub UploadToPhoneThread(ByVal files As Object)
        Dim lstFiles As List(Of String) = CType(files, List(Of String))
        Dim node As TreeNode = tvwLeft.SelectedNode
        Dim folder As String = mCurrentSelectPath
        Dim afc As IntPtr = GetAfcHandle()
        If node Is Nothing OrElse afc = IntPtr.Zero OrElse mIsUpload Then Return
        mIsUpload = True
        mCancel = False
        Dim thd As New Thread(Sub()
                                  Try
                                      UpdateTranslateStatus(False)
                                      For i As Integer = 0 To lstFiles.Count - 1
                                          Dim name As String = GetUnusedName(folder, Path.GetFileName(lstFiles(i).TrimEnd(Path.DirectorySeparatorChar)))
                                          mDevice.CopyToPhone(afc, lstFiles(i), folder.TrimEnd("/"c) & "/" & name)
                                          ShowProgress(name, i + 1, lstFiles.Count, Welmero.Device.ProgressAction.ProgressSyncing)
                                          If mCancel Then Exit For
                                      Next
                                      mIsUpload = False
                                      UpdateTranslateStatus(True)
                                      Me.Invoke(New Action(Sub() If tvwLeft.SelectedNode Is node Then RefreshView(node, True, True)))
                                  Catch ex As Exception
                                      ' The window may have gone while the files were copied.
                                      mIsUpload = False
                                      Common.LogException(ex.ToString())
                                  End Try
                              End Sub)
        thd.IsBackground = True
        thd.Start()
    End Sub

    Public Sub ExportToPC()
        DoExport()
    End Sub

    Public Sub tvwLeftFileCopyToPC()
        DoExport()
    End Sub

    ''' <summary>Copies device files (or folders) into a local folder; one file may get the given name.</summary>
    Public Sub DownLoadToPC(ByVal folder As String, ByVal files As Object, ByVal fileName As String, ByVal a3 As Boolean, ByVal a4 As Boolean, ByVal a5 As Object)
        Dim lstFiles As List(Of String) = CType(files, List(Of String))
        Dim afc As IntPtr = GetAfcHandle()
        mDownloadFiles = New List(Of String)
        mIsDownload = True
        mCancel = False
        UpdateTranslateStatus(False)
        For i As Integer = 0 To lstFiles.Count - 1
            Dim local As String = Path.Combine(folder, Path.GetFileName(lstFiles(i).TrimEnd("/"c)))
            If lstFiles.Count = 1 AndAlso Not String.IsNullOrEmpty(fileName) Then local = fileName
            ShowProgress(Path.GetFileName(local), i + 1, lstFiles.Count, Welmero.Device.ProgressAction.ProgressSyncing)
            If mDevice.DownFromPhone(afc, lstFiles(i), local) Then mDownloadFiles.Add(local)
            If mCancel Then Exit For
        Next
        mIsDownload = False
        UpdateTranslateStatus(True)
    End Sub

#End Region

#Region "Search"

    Public Sub DoSearchDown()
        MoveSearch(1)
    End Sub

    Public Sub DoSearchUp()
        MoveSearch(-1)
    End Sub

    ''' <summary>Finds the names of the current app's files holding the search text and selects the next or previous one.</summary>
    Private Sub MoveSearch(ByVal stepBy As Integer)
        Dim text As String = mfrmHeadFront.Text.Trim()
        If text.Length = 0 OrElse Not CheckCurrentPackage() Then Return
        If text <> mSearchText Then
            mSearchText = text
            mSearchResults = New List(Of String)
            mSearchIndex = If(stepBy > 0, -1, 0)
            SearchFolder(GetAfcHandle(), Constants.GDOCUMENT_PATH, text.ToLower())
        End If
        If mSearchResults.Count = 0 Then
            blblFile.Text = sSearchNotFound
            Return
        End If
        mSearchIndex = (mSearchIndex + stepBy + mSearchResults.Count) Mod mSearchResults.Count
        Dim found As String = mSearchResults(mSearchIndex)
        If OpenFolder(mDevice.GetDirectoryName(found)) Then
            Dim lvw As ListView = GetCurrentListView()
            lvw.SelectedItems.Clear()
            If lvw.Items.ContainsKey(found) Then
                lvw.Items(found).Selected = True
                lvw.Items(found).EnsureVisible()
            End If
        End If
    End Sub

    Private Sub SearchFolder(ByVal afc As IntPtr, ByVal folder As String, ByVal text As String)
        For Each name As String In mDevice.GetFiles(afc, folder, True)
            Dim full As String = folder.TrimEnd("/"c) & "/" & name
            If name.ToLower().Contains(text) Then mSearchResults.Add(full)
            If mDevice.IsDirectory(afc, full) Then SearchFolder(afc, full, text)
        Next
    End Sub

#End Region

End Class
