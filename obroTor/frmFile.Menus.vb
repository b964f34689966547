' Handles the file form's menu clicks, leaving search results, pasting clipboard files to the
' device, loading package icons, and progress and status updates. Most click handlers only forward
' to one other method of the class. Callbacks that may arrive from worker threads
' (FileDeleteHandler, ShowProgress, UpdateShowButtonStatus) re-enter themselves through Invoke
' before touching controls, and several paths call Application.DoEvents so the UI keeps painting.
' Search state is shared through mSearchedText, mKeyBeforeSearch, mIsSearchMode and mIsSearching.
Option Strict Off
Option Explicit On

Imports Welmero.CoreFoundation
Imports Welmero.Device
Imports Welmero.Utilities
Imports Welmero.Infrastructure

Partial Public Class frmFile
    Inherits frmFileBase

#Region "IOC内部成员"
    ''' <summary>
    ''' Icons keyed by package identifier; GetPackageImages adds each identifier at most once.
    ''' </summary>
    Private mLargeImages As ImageList
#End Region

    ''' <summary>
    ''' Node key to return to after a search; when it equals sSearchNotFound, DoSearchFile uses
    ''' mKeyBeforeSearch instead.
    ''' </summary>
    Private mSearchedText As String
    Private mFindText As String
    Private mIsSearchMode As Boolean
    ''' <summary>
    ''' Keyed by the identifier strings held as values in mTypeAppIdentifiers.
    ''' </summary>
    Private mAppPackages As Dictionary(Of String, FileSharingPackageInfo)
    Private mIsSearching As Boolean
    Private mTypeAppIdentifiers As Dictionary(Of FileSharingType, String)
    Private mCurrentSharingType As FileSharingType
    Private mKeyBeforeSearch As String

#Region "搜索文件"

    ''' <summary>
    ''' Leaves the current search view: from a search node it reselects the node whose key matches
    ''' the searched text, otherwise it moves the selection up to the parent node.
    ''' </summary>
    Private Sub DoSearchFile()
        Dim iNodes As TreeNode()
        Dim strfind As String
        ' For other form types the search-node check is skipped and only the parent step below
        ' runs.
        If mfrmType = FileFormType.Document OrElse mfrmType = FileFormType.FileSharing OrElse mfrmType = FileFormType.Video Then
            If mIsSearchMode Then
                mIsSearchMode = False
            End If
            If GetTreeNodeType(tvwLeft.SelectedNode) = TreeNodeType.FileSearch Then
                strfind = mSearchedText
                If mSearchedText = sSearchNotFound Then
                    strfind = mKeyBeforeSearch
                End If
                ' Find matches node Name keys at every depth; the first match wins, and with no
                ' match the selection stays put but the method still exits.
                iNodes = tvwLeft.Nodes.Find(strfind, True)
                If iNodes IsNot Nothing AndAlso iNodes.Length > 0 Then
                    tvwLeft.SelectedNode = iNodes(0)
                End If
                Exit Sub
            End If
        End If
        ' A root node has no parent, so selecting up from the top level does nothing.
        If tvwLeft IsNot Nothing AndAlso tvwLeft.SelectedNode IsNot Nothing Then
            If tvwLeft.SelectedNode.Parent IsNot Nothing Then
                tvwLeft.SelectedNode = tvwLeft.SelectedNode.Parent
            End If
        End If
    End Sub

    Private Sub SearchFileName(ByVal sender As Object, ByVal e As EventArgs)
        DoSearchFile()
    End Sub

    Private Sub tsmiOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOpenFolder.Click
        OpenFolder()
    End Sub

    Private Sub UploadFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiUploadToPhone.Click
        UploadToPhone()
    End Sub

    Private Sub SearchUpClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DoSearchUp()
    End Sub

    Private Sub SearchDownClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DoSearchDown()
    End Sub

    Private Sub GoToPrevClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DoGoToPrev()
    End Sub

    Private Sub UpDownIcon_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#End Region

#Region "显示文件名"

    ''' <summary>
    ''' Walks strPath on the device depth first and writes one line per file: full path, tab,
    ''' modification time, tab, size; directories produce no line of their own.
    ''' </summary>
    Private Sub ShowFileName(ByVal strPath As String, ByVal stream As IO.StreamWriter)
        Dim FileInfo As iPhoneFileInfo
        Dim str() As String
        Dim strItem As String
        Dim strFilePath As String
        Dim i As Integer
        str = mDevice.GetFiles(strPath, True)
        FileInfo = Nothing

        For i = 0 To str.Length - 1
            strItem = str(i)
            ' Trimming first keeps a single separator, e.g. "/Documents/" and "a.txt" give
            ' "/Documents/a.txt".
            strFilePath = strPath.TrimEnd("/"c) & "/" & strItem
            ' FileInfo is read right after this call, so the line relies on IsDirectory to fill it
            ' for files.
            If Not mDevice.IsDirectory(strFilePath, FileInfo) Then
                stream.WriteLine(strFilePath & vbTab & FileInfo.st_mtime.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & FileInfo.st_size)
            Else
                ShowFileName(strFilePath, stream)
            End If
            ' Pumps messages after each entry so a long walk does not freeze the window.
            Application.DoEvents()
        Next
    End Sub

#End Region

#Region "共享文件TreeView"

    Private Sub NewDirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CreateFolder()
    End Sub

    Private Sub RenameToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiRename.Click
        BeginEditTVWNode()
    End Sub

    Private Sub DeleteTSMI_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DoDelete()
    End Sub

    Private Sub OpenInFinderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenFileInFinder()
    End Sub

    Private Sub RefreshFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReloadTVWFolder()
    End Sub

#End Region

#Region "拷贝"

    Private Sub CopyToPCTSMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        tvwLeftFileCopyToPC()
    End Sub

    Private Sub CopyToPhoneTSMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PasteToPhone()
    End Sub

    ''' <summary>
    ''' Copies the clipboard's file drop list and starts an upload only when at least one path is
    ''' present; with no file list on the clipboard nothing happens.
    ''' </summary>
    Private Sub PasteToPhone()
        Dim fileDropList As List(Of String)
        fileDropList = New List(Of String)
        Dim fileName As String

        For Each fileName In Clipboard.GetFileDropList()
            fileDropList.Add(fileName)
        Next

        If fileDropList IsNot Nothing AndAlso fileDropList.Count > 0 Then
            UploadToPhoneThread(fileDropList)
        End If

    End Sub

    ''' <summary>
    ''' The paste item's state is read from CopyPaste each time the menu opens.
    ''' </summary>
    Private Sub munOperate_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles munOperate.Opening
        Me.CopyToPasteStripMenuItem.Enabled = CopyPaste
    End Sub

#End Region

    ''' <summary>
    ''' Only the empty string resets mFindText; any other text leaves it unchanged.
    ''' </summary>
    Private Sub CheckFindText(ByVal strText As String)
        Select Case strText
            Case ""
                mFindText = ""
        End Select
    End Sub

#Region "匹配第三方软件"

    ''' <summary>
    ''' Returns the display name of the package for the current sharing type, or "" when the tables
    ''' are not set, the identifier has no package, or the type is Unknown.
    ''' </summary>
    Private Function GetPackageImages() As Object
        '先看本地能不能拿到该软件的图标
        Dim strKey As String
        Dim iPackage As FileSharingPackageInfo
        Dim strAppName As String = ""
        Dim img As Image
        If mTypeAppIdentifiers IsNot Nothing AndAlso mAppPackages IsNot Nothing Then
            ' The indexer throws KeyNotFoundException if mCurrentSharingType has no entry.
            strKey = mTypeAppIdentifiers(mCurrentSharingType)
            If mAppPackages.ContainsKey(strKey) Then
                iPackage = mAppPackages(strKey)
                If iPackage IsNot Nothing AndAlso mCurrentSharingType <> FileSharingType.Unknown Then
                    ' The icon is fetched from the device only once per package; later calls reuse
                    ' OriginalImage.
                    If iPackage.OriginalImage Is Nothing Then
                        img = mDevice.GetAppImage(iPackage.Identifier, iPackage.GetDefaultImageName)
                        If img IsNot Nothing Then
                            iPackage.OriginalImage = img
                            '本地已经有了就不再加载了
                            If Not mLargeImages.Images.ContainsKey(iPackage.Identifier) Then
                                mLargeImages.Images.Add(iPackage.Identifier, img)
                            End If
                        End If
                    End If
                    strAppName = iPackage.Name
                End If
            End If
        End If
        If strAppName.Length = 0 Then
            strAppName = ""
        End If
        Return strAppName

    End Function

#End Region

#Region "删除文件"
    ''' <summary>
    ''' Invoke is synchronous, so the deleting thread waits while the label is updated and e.Cancel
    ''' is set from mCancel.
    ''' </summary>
    Private Sub FileDeleteHandler(ByVal e As Welmero.Device.FileDeleteEventArgs)
        If Me.InvokeRequired Then
            Dim p As New Welmero.Device.FileDeleteHandler(AddressOf FileDeleteHandler)
            Me.Invoke(p, New Object() {e})
        Else
            blblFile.Text = String.Format("正在删除文件:{0}", IO.Path.GetFileName(e.FilePath))
            e.Cancel = mCancel
            Application.DoEvents()
        End If
    End Sub
#End Region

#Region "基类的方法和事件重载"

    Public Overrides Sub ShowProgress(ByVal strFile As String, ByVal longFinish As Long, ByVal longTotal As Long, ByVal action As Welmero.Device.ProgressAction)
        If Me.InvokeRequired Then
            Me.Invoke(New ShowProgressDelegate(AddressOf ShowProgress), New Object() {strFile, longFinish, longTotal, action})
        Else
            If longTotal > 0 Then
                ' Percent done, e.g. 512 of 2048 gives 512 * 100 / 2048 = 25; the division yields
                ' a Double that CInt rounds.
                pbarShowProgress.Value = CInt(longFinish * 100 / longTotal)
            Else
                pbarShowProgress.Value = 0
            End If

            Select Case action
                Case ProgressAction.ProgressDoing
                    pbarShowProgress.tbIsWaiting = False
                    pbarShowProgress.Visible = True
                    If mIsUpload Then
                        lblCurrentFile.Text = "正在拷贝到手机:"
                    Else
                        lblCurrentFile.Text = "正在拷贝到PC:"
                    End If
                Case ProgressAction.ProgressRemove
                    pbarShowProgress.tbIsWaiting = False
                    pbarShowProgress.Visible = True
                    ' While uploading, the delete message goes to the bottom label rather than the
                    ' current-file label.
                    If mIsUpload Then
                        blblFile.Text = "正在删除文件:" & strFile
                    Else
                        lblCurrentFile.Text = "正在删除文件:" & strFile
                    End If
                Case ProgressAction.ProgressChecking
                    pbarShowProgress.tbIsWaiting = False
                    blblFile.Text = strFile
                Case ProgressAction.ProgressSearching
                    ' Searching has no measurable total, so the bar is hidden and only the name is
                    ' shown.
                    pbarShowProgress.Enabled = False
                    pbarShowProgress.Visible = False
                    blblFile.Text = String.Format("正在搜索文件:{0}", strFile)
                Case ProgressAction.ProgressSyncing
                    pbarShowProgress.Visible = True
                    lblCurrentFile.Text = strFile
                Case Else
                    Exit Select

            End Select

            Application.DoEvents()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Only ever disables the two share items, never enables them; the early exits leave both
    ''' unchanged.
    ''' </summary>
    Public Sub UpdateShowButtonStatus(ByVal strPath As String)
        If Me.InvokeRequired Then
            Me.Invoke(New UpdateBtnStatus(AddressOf UpdateShowButtonStatus), New Object() {strPath})
        Else
            ' While a search is still filling the list, status updates are ignored.
            If Me.mTreeNodeType = TreeNodeType.FileSearch AndAlso mIsSearching Then
                Exit Sub
            End If
            If IsSharedFilePath(strPath) Then
                Exit Sub
            End If
            ' The path is lowercased before the check, so show2Btn sees a case-insensitive form.
            If show2Btn(strPath.ToLower) Then
                Me.tsmiShareToWeiBo.Enabled = False
                Exit Sub
            End If
            If Me.mTreeNodeType = TreeNodeType.PxlInstall AndAlso Me.mListView.SelectedItems.Count = 0 Then
                Me.tsmiShareToWeiBo.Enabled = False
                Exit Sub
            End If
            ' Exactly one of the two share items is disabled here, depending on
            ' CheckShareToPxlStore.
            If CheckShareToPxlStore() Then
                Me.tsmiShareToWeiBo.Enabled = False
            Else
                Me.tsmiShareToPxlStore.Enabled = False
            End If
        End If
    End Sub

End Class
