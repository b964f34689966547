Public Class frmFileBase
    Inherits Welmero.Components.tbBaseGuiForm
    Public Overridable Sub UpdateThumbnailOther(objListView As Object)
    End Sub
    Public Overridable Function GetAfcHandle() As IntPtr
        Return Nothing
    End Function
    Public Overridable Function IsLargeIcon() As Boolean
        Return Nothing
    End Function
    Public Overridable Sub ShowProgress(strFile As String, longFinish As Long, longTotal As Long, action As Welmero.Device.ProgressAction)
    End Sub
    Public Overridable Sub AddItemToListView(lvw As ListView, itemList As List(Of ListViewItem), Optional blnCheckExist As Boolean = False)
    End Sub
    Public Overridable Sub UpdateTranslateStatus(blnEnable As Boolean)
    End Sub
    Public Overridable Function GetCurrentListView() As ListView
        Return Nothing
    End Function
    Public mDevice As Welmero.Device.iPhoneDevice
    Public mDeviceHelper As Object
    Public mListView As Welmero.Components.tbListView
    Public mTreeNodeType As TreeNodeType
    Public mfrmType As FileFormType
    Public miTunesFileSharingAfc As IntPtr
    Public miTunesRingtonesPath As String
    Public mCurrentSelectPath As String
    Public mIsDownload As Boolean
    Public mIsUpload As Boolean
    Public mCancel As Boolean
    Public mDataObject As System.Windows.Forms.DataObject
    Public mCurrentItem As System.Windows.Forms.ListViewItem
    Public mDownloadFiles As List(Of String)
    Public mfrmHeadFront As System.Windows.Forms.Control
    Public sSearchNotFound As String
    Public CopyPaste As Boolean
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents lvwCenter As System.Windows.Forms.ListView
    Public WithEvents lvwDetail As System.Windows.Forms.ListView
    Public WithEvents lvwFile As System.Windows.Forms.ListView
    Public WithEvents imlDeviceSmall As System.Windows.Forms.ImageList
    Public WithEvents imlDeviceLarge As System.Windows.Forms.ImageList
    Public WithEvents imlViewSmall As System.Windows.Forms.ImageList
    Public WithEvents imlViewLarge As System.Windows.Forms.ImageList
    Public WithEvents blblFile As System.Windows.Forms.Label
    Public WithEvents pgbFileDownload As System.Windows.Forms.Control
    Public WithEvents TableLayoutPanelRight As System.Windows.Forms.TableLayoutPanel
    Public WithEvents uploadContextMenu As System.Windows.Forms.ContextMenuStrip
    Public WithEvents pnlFile As System.Windows.Forms.Panel
    Public WithEvents CopyToPasteStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tsmiShareToPxlStore As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tvwFileSystem As System.Windows.Forms.TreeView
    Public WithEvents tvwFolder As System.Windows.Forms.TreeView
    Public iPath As Welmero.Device.iPhonePath
    Public WithEvents lvwRight As System.Windows.Forms.ListView
    Public Sub OpenOrCloseFolder(type As TreeNodeType, node As TreeNode)
    End Sub
    Public Sub LoadTreeNode(type As TreeNodeType, node As TreeNode)
    End Sub
    Public Function FileTransferGetAppPath(path As String) As String
        Return Nothing
    End Function
    Public Function CheckCopyFromPC() As Boolean
        Return Nothing
    End Function
    Public Function CheckAddToMyFavorite() As Boolean
        Return Nothing
    End Function
    Public Sub TreeViewNodeClear(node As TreeNode)
    End Sub
    Public Sub ControlStatusChangedCall()
    End Sub
    Public Sub FullControlRefresh()
    End Sub
    Public Function GetAppDisplayName(path As String, ByRef fileName As String, ByRef fileNameTemp As String, loadDetail As Boolean) As Boolean
        Return Nothing
    End Function
    Public Sub UpdateListViewItemInfo(item As ListViewItem, path As String, fileNameTemp As String)
    End Sub
    Public Function GetOtherFilesText() As String
        Return Nothing
    End Function
    Public Function GetNodeType(node As TreeNode) As TreeNodeType
        Return Nothing
    End Function
    Public Sub ResetView()
    End Sub
    Public Sub LoadJTunes()
    End Sub
    Public Sub LoadUpzip()
    End Sub
    Public Sub ShowLoadWait()
    End Sub
    Public Sub LoadNode(para As Object)
    End Sub
    Public Sub ChangeCommon()
    End Sub
    Public Sub Load_FileSystem()
    End Sub
    Public Sub SetListViewStatus(package As Welmero.CoreFoundation.FileSharingPackageInfo, a1 As Object)
    End Sub
    Public Sub LoadFileSystemIDevice(b As Boolean)
    End Sub
    Public Function GetPackageIdentifierByTreePath(path As String) As String
        Return Nothing
    End Function
    Public Sub SetLeftSelectedItem(node As TreeNode, originalSender As Object, isFromDevice As Boolean)
    End Sub
    Public Sub SetManageToolBar(name As String)
    End Sub
    Public Sub ShowSelectedNode(node As TreeNode, a1 As Boolean, a2 As Boolean)
    End Sub
    Public Sub SelectFileSharingNode(node As TreeNode)
    End Sub
    Public Sub UpdateData(node As TreeNode, a1 As Boolean, a2 As Boolean)
    End Sub
    Public Shared Function IsSharedFilePath(path As String) As Boolean
        Return Nothing
    End Function
    Public Function show2Btn(path As String) As Boolean
        Return Nothing
    End Function
    Public Function CheckShareToPxlStore() As Boolean
        Return Nothing
    End Function
    Public Sub SetupListViewColumns(lvw As ListView)
    End Sub
    Public Sub DoCommand()
    End Sub
    Public Sub CopySdFile()
    End Sub
    Public Sub DoAction()
    End Sub
    Public Sub CloseFileInfo(folderPath As String)
    End Sub
    Public Sub ShowEditBox(item As ListViewItem)
    End Sub
    Public Sub ClearListView(lvw As ListView)
    End Sub
    Public Sub ClearStatusLabelItems()
    End Sub
    Public Sub DelRecycle(state As Object)
    End Sub
    Public Function FindNode(arr As Object, path As String) As TreeNode
        Return Nothing
    End Function
    Public Sub InfoOper()
    End Sub
    Public Sub InitPlacesMenu()
    End Sub
    Public Sub OpenFavoriteFolder(path As String)
    End Sub
    Public Sub ProcDocumentFile(type As TreeNodeType, node As TreeNode)
    End Sub
    Public Sub RefreshTree()
    End Sub
    Public Sub SelectFileFinished(node As TreeNode, a1 As Boolean, a2 As Boolean)
    End Sub
    Public Sub StartShowImage(lvw As ListView)
    End Sub
    Public Sub UpdateTreeNodeAsync(node As TreeNode, a1 As Boolean, hasChildNode As Boolean)
    End Sub
    Public Function CreateListviewItem(text As String, key As String, subItems As String(), path As String) As ListViewItem
        Return Nothing
    End Function
    Public Sub CreateTreeView()
    End Sub
    Public Sub OpenFileInFinder()
    End Sub
End Class
