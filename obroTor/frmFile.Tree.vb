' Builds and drives the form's left tree and its list views. LoadFileSharingExtra sets up the
' no-app panel and creates the file-search and file-sharing list views, then loads the search
' icon. StartLoadFileSystem hands the device file-system load to a worker thread, which marshals
' back onto the UI thread. Each tree node carries its TreeNodeType in Tag: CreateTreeNode writes
' it, GetTreeNodeType reads it, and AfterSelect dispatches on it. The selection helpers branch on
' the mTreeNodeType field, so that field must be current before they run.
Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports System.Threading

Partial Public Class frmFile
    Inherits frmFileBase

#Region " 字段 "
    Private mFileSearchNode As tbListView
    Private ilSmall_FS, ilLarge_FS As ImageList
    Private ilSmall_FileSearch, ilLarge_FileSearch As ImageList
    Private ilFileSearch As ImageList

    ''' <summary>
    ''' Stays False until the first AfterSelect finishes, so the first selection never takes the
    ''' placeholder-node branch there.
    ''' </summary>
    Private mHasSelectedNode As Boolean

    Private mListFileSharing As tbListView

    'FileSharing 节点的路径
    Private mFileSharingNodePath As String

    '缓存 FileSharing 节点
    Private md_tvwFileSharingNode As Dictionary(Of String, FileSharingPackageInfo)

    ''' <summary>
    ''' Created empty in LoadFileSharingExtra; before that call it is Nothing.
    ''' </summary>
    Private md_FileSharingCategory As Dictionary(Of FileSharingType, String)

    ''' <summary>
    ''' Set in SetCurrentSelectNodeAndPath to the node text for most types, or to the result of
    ''' GetCurrentSelectPath for the rest.
    ''' </summary>
    Private mCurrentSelectCaption As String
#End Region

    ''' <summary>
    ''' Walks only top-level tvwLeft nodes. For a node cached in md_tvwFileSharingNode that has no
    ''' image yet, it fetches the app icon from the device and stores the original on the package
    ''' info. It adds a clone under the node name and gives SetImage a thumbnail keyed by
    ''' identifier. Every other node just gets its own name as ImageKey.
    ''' </summary>
    Private Sub LoadFileSharingIcon()
        Dim pnf As FileSharingPackageInfo = Nothing
        Dim imgIcon As Image = Nothing
        Dim img As Image = Nothing

        For Each nd As TreeNode In tvwLeft.Nodes
            ' Each icon fetch blocks, so pumping messages keeps the UI responsive, but other
            ' events can run mid-loop.
            Application.DoEvents()

            If md_tvwFileSharingNode.ContainsKey(nd.Name) AndAlso Not tvwLeft.ImageList.Images.ContainsKey(nd.Name) Then
                'FileSharing
                pnf = md_tvwFileSharingNode.Item(nd.Name)

                imgIcon = iPhoneDeviceHelper.GetDevicePNGData(mDevice, pnf.Identifier, pnf.Version)

                If imgIcon IsNot Nothing Then
                    pnf.AppIconOriginal = imgIcon
                    ' A clone is added, so the image list holds its own object apart from
                    ' AppIconOriginal.
                    tvwLeft.ImageList.Images.Add(nd.Name, pnf.AppIconOriginal.Clone)

                    ' Re-checked so the node only points at a key the image list really holds.
                    If tvwLeft.ImageList.Images.ContainsKey(nd.Name) Then
                        nd.ImageKey = nd.Name
                        nd.SelectedImageKey = nd.Name

                        img = Utility.GetThumbnail(imgIcon, tvwLeft.ImageList.ImageSize, False, True)

                        If img IsNot Nothing Then
                            tvwLeft.SetImage(pnf.Identifier, img)
                        End If
                    End If
                End If
            Else
                nd.ImageKey = nd.Name
            End If
        Next
    End Sub

    Private Sub LoadFileSearchIcon()
        ' The same resource feeds both ilFileSearch and tvwLeft under KE_FILESEARCH.
        ilFileSearch.Images.Add(Constants.KE_FILESEARCH, My.Resources.ResourceManager.GetObject("with_folder_b"))
        tvwLeft.SetImage(Constants.KE_FILESEARCH, CType(My.Resources.ResourceManager.GetObject("with_folder_b"), Image))
    End Sub

    ''' <summary>
    ''' Positions chain left to right with 10px gaps, each reading the previous control's Right, so
    ''' order matters: btnUpload.Right = 200 puts btnExport at 210.
    ''' </summary>
    Private Sub AdjustFixedLayoutPanel()
        ' These two form types hide the go-up button, and the header moves into its place.
        If mfrmType = FileFormType.FileSystem OrElse mfrmType = FileFormType.UDisk Then
            btnGoUpControl.Visible = False
            mfrmHeadFront.Left = btnGoUpControl.Left
        End If

        pnlControl.Location = New Point(btnNewFolder.Right + 10, mfrmHeadFront.Top)
        btnExport.Location = New Point(btnUpload.Right + 10, btnNewFolder.Top)
        btnDelete.Location = New Point(btnExport.Right + 10, btnNewFolder.Top)
    End Sub

    Private Sub LoadFileSharingExtra()
        Me.pnlLoading.Visible = True
        Me.pnlLoading.BringToFront()
        ' The no-app panel spans every row and column of tlpMain and starts hidden.
        Me.tlpMain.Controls.Add(Me.pnlNoApp, 0, 0)
        Me.tlpMain.SetRowSpan(Me.pnlNoApp, Me.tlpMain.RowCount)
        Me.tlpMain.SetColumnSpan(Me.pnlNoApp, Me.tlpMain.ColumnCount)

        Me.pnl_Container.Padding = Padding.Empty

        With Me.pnlNoApp
            .Dock = DockStyle.Fill
            .Visible = False
        End With

        LoadNoAppPnl()

        ' The search list goes into pnlFile and the sharing list into pnl_Container, each with its
        ' own small and large image lists.
        Me.mFileSearchNode = CreateListView(
            TreeNodeType.FileSearch,
            ilSmall_FileSearch,
            ilLarge_FileSearch, Nothing, True)

        '文件共享节点
        Me.mListFileSharing = CreateListView(
            TreeNodeType.FileSharing,
            ilSmall_FS,
            ilLarge_FS, Nothing, True)

        Me.pnlFile.Controls.Add(Me.mFileSearchNode)
        Me.pnl_Container.Controls.Add(Me.mListFileSharing)

        ' Row 0 is fixed at 40 high and row 2 collapses to 0.
        Me.tlpMain.RowStyles.Item(0).Height = 40
        Me.tlpMain.RowStyles.Item(2).Height = 0

        md_FileSharingCategory = New Dictionary(Of FileSharingType, String)

        With Me.lblFileSharingNotify
            .Dock = DockStyle.Fill
            .Visible = True
        End With

        '显示文件共享节点正在加载的提示
        Me.lblFileSharingNotify.BringToFront()
        LoadFileSearchIcon()
    End Sub

    ''' <summary>
    ''' The worker thread re-enters through Invoke and blocks until the UI thread runs the load. On
    ''' failure the exception is logged and the loading panel is hidden, but it is not sent back.
    ''' </summary>
    Private Sub LoadFileSystemThread()
        If Me.InvokeRequired Then
            Me.Invoke(New LoadFileSystemCallback(AddressOf LoadFileSystemThread))
        Else
            Try
                LoadFileSystemIDevice(False)
                Me.pnlLoading.Visible = False
                Me.pnlLoading.SendToBack()
            Catch ex As Exception
                Common.LogException(ex.ToString())
                Me.pnlLoading.Visible = False
            End Try
        End If
    End Sub

    Private Sub StartLoadFileSystem()
        Dim thd As Thread
        thd = New Thread(New ThreadStart(AddressOf LoadFileSystemThread))
        ' A background thread does not keep the process alive once the form closes.
        thd.IsBackground = True
        thd.Start()
    End Sub

    ''' <summary>
    ''' Matches by Name among top-level tvwFileSystem nodes only. With no match, the selections in
    ''' tvwLeft and the sharing list are cleared. The toolbar and sharing list stay enabled only
    ''' when a match is found.
    ''' </summary>
    Public Sub SetTreeNode(ByVal nodeName As String)
        Dim found As Boolean

        found = False

        For Each nd As TreeNode In Me.tvwFileSystem.Nodes
            If nd.Name = nodeName Then
                Me.tvwFileSystem.SelectedNode = nd
                found = True
                Exit For
            End If
        Next

        If Not found Then
            Me.tvwLeft.SelectedNode = Nothing
            Me.mListFileSharing.SelectedItems.Clear()
        End If

        Me.pnlControl.Enabled = found
        Me.mListFileSharing.Enabled = found
    End Sub

    '获取一个 TreeNodeType
    Private Function GetTreeNodeType(ByVal nd As TreeNode) As TreeNodeType
        ' Returns Other when the node or its Tag is Nothing, or when Tag holds something other
        ' than a TreeNodeType.
        Dim tp As TreeNodeType = TreeNodeType.Other
        If nd Is Nothing OrElse nd.Tag Is Nothing Then
            GoTo Label_RES
        End If

        If Not TypeOf nd.Tag Is TreeNodeType Then
            GoTo Label_RES
        Else
            tp = CType(nd.Tag, TreeNodeType)
        End If

Label_RES:

        Return tp
    End Function

    ''' <summary>
    ''' Name holds the path that the lookups above match on, and Tag holds the type read by
    ''' GetTreeNodeType. Every new node starts with the device icon.
    ''' </summary>
    Public Function CreateTreeNode(ByVal strPath As String, ByVal strName As String, ByVal nodeType As TreeNodeType)
        Dim nodeCategory As New TreeNode
        nodeCategory.Name = strPath
        nodeCategory.Text = strName
        nodeCategory.ImageKey = "Menu_Device.png"
        nodeCategory.SelectedImageKey = "Menu_Device.png"
        nodeCategory.Tag = nodeType

        Return nodeCategory
    End Function

    '设置 mCurrentSelectPath 和 mCurrentSelectCaption
    Private Sub SetCurrentSelectNodeAndPath(ByVal nd As TreeNode, _
                    ByVal originalSender As Boolean, _
                    ByVal isFromDevice As Boolean)

        ' Branches on the mTreeNodeType field, not on nd.Tag. FileSharing and Document nodes take
        ' their path from the package identifier in the node name, the next four types get an
        ' empty path, and all others use the node name as path.
        If Me.mTreeNodeType = TreeNodeType.FileSharing OrElse Me.mTreeNodeType = TreeNodeType.Document Then
            mCurrentSelectPath = GetPackageIdentifierByTreePath(nd.Name)
            mCurrentSelectCaption = nd.Text
        ElseIf Me.mTreeNodeType = TreeNodeType.Common _
            OrElse Me.mTreeNodeType = TreeNodeType.FileSystem OrElse Me.mTreeNodeType = TreeNodeType.Device _
            OrElse Me.mTreeNodeType = TreeNodeType.MyFavorite Then
            mCurrentSelectPath = ""
            mCurrentSelectCaption = nd.Text
        Else
            mCurrentSelectCaption = GetCurrentSelectPath(nd)
            mCurrentSelectPath = nd.Name
        End If

        SetLeftSelectedItem(nd, originalSender, isFromDevice)
        SetManageToolBar(nd.Name)
    End Sub

    Private Function GetCurrentSelectPath(ByVal nd As TreeNode) As String
        Dim res As String

        ' Maps the node type to a fixed path or key; FileSearch yields KE_FILESEARCH, and unlisted
        ' types fall back to the node name.
        If Me.mTreeNodeType = TreeNodeType.Document Then
            res = Constants.GDOCUMENT_PATH
        ElseIf Me.mTreeNodeType = TreeNodeType.FileSharing Then
            '文件共享节点的路径
            res = GetPackageIdentifierByTreePath(nd.Name)
        ElseIf Me.mTreeNodeType = TreeNodeType.Device Then
            res = Me.mDevice.SerialNumber
        ElseIf Me.mTreeNodeType = TreeNodeType.MyFavorite Then
            res = Constants.KE_FILEFAVORITE_LOCAL
        ElseIf Me.mTreeNodeType = TreeNodeType.FileSearch Then
            res = Constants.KE_FILESEARCH
        Else
            res = nd.Name
        End If

        Return res
    End Function

    Private Sub tvwFileSystem_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Dim nt As TreeNodeType

        If mListView IsNot Nothing Then
            mListView.BringToFront()
        End If

        nt = GetTreeNodeType(e.Node)

        ' The file-sharing root is matched by path before the type test, so it is shown rather
        ' than treated as one app.
        If e.Node.Name = mFileSharingNodePath Then
            ShowSelectedNode(e.Node, False, False)
        ElseIf nt = TreeNodeType.FileSharing Then
            SelectFileSharingNode(e.Node)
        ElseIf Me.mHasSelectedNode AndAlso e.Node.Name <> mFileSharingNodePath Then
            ' A node whose only child has empty text counts as a placeholder for contents that are
            ' not yet loaded, and it is passed on with isFromDevice True.
            If e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).Text.Length = 0 Then
                SetLeftSelectedItem(e.Node, False, True)
            End If
        End If

        ' Set after the dispatch, so the first event of the form's life skips the branch above.
        mHasSelectedNode = True
    End Sub

End Class
