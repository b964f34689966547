' Routes a selected tree node to the matching loader, then fills list view items with thumbnails
' of image files from the connected device. StartNewCommand runs some loaders inline and others on
' background threads that it tracks in two dictionaries. SwitchThumbnail changes each item's image
' key when the view mode changes. UpdateThumbnailOther and UpdateThumbnail move to the UI thread
' and walk the items, downloading images into mCachePath, shrinking them and storing them under
' the item's name. Each call bumps the list view's ResponseIndex, so a newer call ends an older
' loop.
Imports Welmero.Devices
Imports Welmero.CoreFoundation
Imports System.Threading
Imports System.IO
Imports Welmero.Components

Partial Public Class frmFile
    Inherits frmFileBase

    ''' <summary>
    ''' Threads for the Case Else branch, keyed by node type; a new selection of the same type
    ''' aborts the still-running thread and takes its slot.
    ''' </summary>
    Dim mThreadList As Dictionary(Of TreeNodeType, Thread)
    ''' <summary>
    ''' Threads keyed by node Name; only the first thread per name is recorded, and later ones run
    ''' without being stored or aborted.
    ''' </summary>
    Dim mThreadImageLoaderList As Dictionary(Of String, Thread)

    ''' <summary>
    ''' Read by SwitchThumbnail's default branch to choose between stored thumbnails and large or
    ''' small extension icons.
    ''' </summary>
    Dim mOldView As View
    ''' <summary>
    ''' Joined directly to a bare file name, so the value must already end with a path separator.
    ''' </summary>
    Dim mCachePath As String
    ''' <summary>
    ''' UpdateThumbnail compares this with miTunesRingtonesPath to pick the AFC handle during a file
    ''' search.
    ''' </summary>
    Dim mFilePath As String

    ''' <summary>
    ''' The node is sorted by GetNodeType after the view is reset; jump and refresh only travel
    ''' inside ThreadPara to LoadNode.
    ''' </summary>
    Private Sub StartNewCommand(ByVal e As TreeNode, ByVal jump As Boolean, ByVal refresh As Boolean)
        Dim nNode As TreeNodeType
        nNode = GetNodeType(e)
        ResetView()
        Dim mThread As Thread, tPara As ThreadPara
        Select Case nNode
            Case TreeNodeType.Device
                ' For other form types a Device node loads nothing.
                If mfrmType = FileFormType.FileSystem Then
                    LoadJTunes()
                ElseIf mfrmType = FileFormType.UDisk Then
                    LoadUpzip()
                End If
            Case TreeNodeType.FileSearch, TreeNodeType.MyFavorite, TreeNodeType.VoiceMemo
                '取消加载
            Case TreeNodeType.Media, TreeNodeType.Root, TreeNodeType.Other, TreeNodeType.FileSharing, TreeNodeType.Document
                ShowLoadWait()
                ' A fresh GUID names each run, unlike Case Else, which names the thread after the
                ' node type.
                Dim para As New ThreadPara(Guid.NewGuid.ToString(), e.Name, e.FullPath, nNode, jump, refresh, False)
                mThread = New Thread(AddressOf LoadNode)
                mThread.Name = para.Name
                mThread.IsBackground = True
                ' When the name is already present, the older thread stays in the list and keeps
                ' running.
                If Not mThreadImageLoaderList.ContainsKey(e.Name) Then
                    mThreadImageLoaderList.Add(e.Name, mThread)
                End If
                '开启线程
                mThread.Start(para)
            Case TreeNodeType.Common
                ChangeCommon()
            Case TreeNodeType.FileSystem
                Load_FileSystem()
            Case Else
                tPara = New ThreadPara(nNode.ToString, e.Name, e.FullPath, nNode, jump, refresh, False)
                mThread = New Thread(AddressOf LoadNode)
                mThread.IsBackground = True
                ' Allows one live loader per node type: a thread that is not Stopped is aborted
                ' before it is replaced.
                If mThreadList.ContainsKey(nNode) Then
                    Dim oldThread As Thread = mThreadList(nNode)
                    If oldThread IsNot Nothing AndAlso oldThread.ThreadState <> Threading.ThreadState.Stopped Then
                        oldThread.Abort()
                    End If
                End If
                mThreadList(nNode) = mThread
                '开启线程
                mThread.Start(tPara)
        End Select
    End Sub

    ''' <summary>
    ''' Reached from any thread; Invoke re-enters on the UI thread with the same argument.
    ''' </summary>
    Sub SwitchThumbnail(ByVal objListView As Object)
        Dim lvwFile As tbListView
        Dim item As ListViewItem
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateSwitchThumbnail(AddressOf SwitchThumbnail), objListView)
            Exit Sub
        End If
        lvwFile = DirectCast(objListView, tbListView)
        lvwFile.SuspendLayout()
        Select Case mTreeNodeType
            ' Large-icon keys end in "_l": "folder" becomes "folder_l", and leaving large-icon
            ' mode strips the last two characters. Items that already carry the suffix are
            ' skipped, so repeated calls never append it twice.
            Case TreeNodeType.Device, TreeNodeType.FileSystem, TreeNodeType.Common
                For Each item In lvwFile.Items
                    If mListView.View = View.LargeIcon Then
                        If item.ImageKey.EndsWith("_l") Then
                            Continue For
                        End If
                        item.ImageKey += "_l"
                    Else
                        If item.ImageKey.EndsWith("_l") Then
                            item.ImageKey = item.ImageKey.Substring(0, item.ImageKey.Length - 2)
                        End If
                    End If
                Next
            Case Else
                For Each item In lvwFile.Items
                    ' Uses a stored thumbnail only when mOldView is LargeIcon. FileSharing in
                    ' Details view may use a small image stored by name. Anything else gets an
                    ' extension icon, which is large only for LargeIcon and is a folder icon when
                    ' Tag marks a folder.
                    If mOldView = View.LargeIcon AndAlso lvwFile.LargeImageList.Images.ContainsKey(item.Name) Then
                        item.ImageKey = item.Name
                    ElseIf mTreeNodeType = TreeNodeType.FileSharing AndAlso mOldView = View.Details AndAlso lvwFile.SmallImageList.Images.ContainsKey(item.Name) Then
                        item.ImageKey = item.Name
                    Else
                        item.ImageKey = GetExtension(item.Name, mOldView = View.LargeIcon, item.Tag = ListViewItemType.Folder)
                    End If
                Next
        End Select
        lvwFile.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Same pass as UpdateThumbnail, but one handle from GetAfcHandle serves every item, files are
    ''' downloaded without a cache check, and stored thumbnails are reused only in LargeIcon view.
    ''' </summary>
    Public Overrides Sub UpdateThumbnailOther(ByVal objListView As Object)
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateSwitchThumbnail(AddressOf UpdateThumbnailOther), objListView)
            Exit Sub
        End If

        Try
            Dim mListView As tbListView = DirectCast(objListView, tbListView)
            mListView.ScrollBar = True
            ' Because Application.DoEvents lets another call start, that call's increment makes
            ' nIndex stale and ends this loop at the next item.
            mListView.ResponseIndex += 1
            Dim nIndex As Integer = mListView.ResponseIndex
            Dim NeedWait As Boolean = False, IsCycle As Boolean = True
            Dim defaultHandle As IntPtr = GetAfcHandle()
            While True
                For Each item As ListViewItem In mListView.Items
                    If nIndex <> mListView.ResponseIndex Then Exit Sub
                    ' While scrolling, the pass restarts from the first item. NeedWait then skips
                    ' items until one lies inside the visible client area, so loading resumes near
                    ' what is on screen. Clearing IsCycle forces one extra full pass for the
                    ' skipped items.
                    If mListView.IsScrolling Then
                        mListView.ScrollBar = False
                        NeedWait = True
                        IsCycle = False
                        Continue While
                    End If
                    If NeedWait Then
                        Dim rec As Rectangle = mListView.ClientRectangle
                        If Not rec.IntersectsWith(item.Bounds) Then Continue For
                        NeedWait = False
                    End If
                    ' Reassigns the key only when it differs, so items that already show their
                    ' thumbnail are left untouched.
                    If mListView.View = View.LargeIcon AndAlso mListView.LargeImageList.Images.ContainsKey(item.Name) Then
                        If item.Name <> item.ImageKey Then
                            item.ImageKey = item.Name
                        End If
                        Continue For
                    End If
                    If IsThumbnail(item.Name) Then
                        Dim ImgPath As String = item.Name, LocalPath As String = mCachePath & Path.GetFileName(ImgPath)
                        If mDevice.DownFromPhone(defaultHandle, ImgPath, LocalPath) Then
                            Dim img As Image = Nothing
                            ' The lowercase test makes the ".pxl" check case-insensitive; those
                            ' files go to iPhonePNG and all others to Common.ImageFromFile.
                            If LocalPath.ToLower.EndsWith(".pxl") Then
                                img = iPhonePNG.ImageFromFile(LocalPath)
                            Else
                                img = Common.ImageFromFile(LocalPath)
                            End If
                            If img IsNot Nothing Then
                                ' The thumbnail is sized to the large image list. If the view has
                                ' switched to Details meanwhile, both images are disposed and the
                                ' whole update stops.
                                Dim sizeImage As Drawing.Size = mListView.LargeImageList.ImageSize
                                Dim newImage As Image = Utility.GetThumbnail(img, sizeImage, False, False)
                                If mListView.View = View.Details Then
                                    img.Dispose()
                                    newImage.Dispose()
                                    Exit Sub
                                End If
                                ' Storing the thumbnail under the item name, its device path,
                                ' makes later passes take the ContainsKey branch instead of
                                ' downloading again.
                                mListView.LargeImageList.Images.Add(item.Name, newImage)
                                item.ImageKey = item.Name
                                img.Dispose()
                                img = Nothing
                            End If
                        End If
                    End If
                    ' The loop runs on the UI thread, so this keeps the form responsive and lets
                    ' scroll state and new calls arrive.
                    Application.DoEvents()
                Next
                ' A clean pass ends the loop; a pass interrupted by scrolling is followed by
                ' exactly one more.
                If IsCycle Then Exit While
                IsCycle = True
            End While
        Catch ex As Exception
            ' Any exception is logged and ends the pass without being rethrown.
            Common.Log("UpdateThumbnailOther" & ex.ToString)
        End Try
    End Sub

    Private Sub UpdateThumbnail(ByVal e As Object)
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateSwitchThumbnail(AddressOf UpdateThumbnail), e)
            Exit Sub
        End If

        Try
            Dim mListView As tbListView = DirectCast(e, tbListView)
            mListView.ScrollBar = True
            mListView.ResponseIndex += 1
            Dim nIndex As Integer = mListView.ResponseIndex
            Dim NeedWait As Boolean = False, IsCycle As Boolean = True
            While True
                For Each item As ListViewItem In mListView.Items
                    If nIndex <> mListView.ResponseIndex Then Exit Sub
                    If mListView.IsScrolling Then
                        mListView.ScrollBar = False
                        NeedWait = True
                        IsCycle = False
                        Continue While
                    End If
                    If NeedWait Then
                        If Not mListView.ClientRectangle.IntersectsWith(item.Bounds) Then Continue For
                        NeedWait = False
                    End If
                    ' Unlike UpdateThumbnailOther, a stored thumbnail is applied whatever the
                    ' current view.
                    If mListView.LargeImageList.Images.ContainsKey(item.Name) Then
                        If item.ImageKey <> item.Name Then
                            item.ImageKey = item.Name
                        End If
                        Continue For
                    End If
                    If IsThumbnail(item.Name) Then
                        Dim ImgPath As String = item.Name
                        Dim LocalPath As String = mCachePath & Path.GetFileName(ImgPath)
                        Dim defaultHandle As IntPtr = mDevice.DefaultAfcHandle
                        ' During a file search, the file-sharing AFC handle is used unless
                        ' mFilePath lies under the ringtones path; the test uses mFilePath, not
                        ' the item's own path.
                        If mTreeNodeType = TreeNodeType.FileSearch AndAlso Not mFilePath.StartsWith(miTunesRingtonesPath) Then
                            defaultHandle = miTunesFileSharingAfc
                        End If
                        ' Downloads only when CacheExists reports no local copy; the local file is
                        ' then read either way, and a Nothing image leaves the item's key as it
                        ' was.
                        If Not mDevice.CacheExists(ImgPath, LocalPath) Then
                            mDevice.DownFromPhone(defaultHandle, ImgPath, LocalPath)
                        End If

                        Dim img As Image = Nothing
                        If LocalPath.ToLower().EndsWith(".pxl") Then
                            img = iPhonePNG.ImageFromFile(LocalPath)
                        Else
                            img = Common.ImageFromFile(LocalPath)
                        End If
                        If img IsNot Nothing Then
                            '预览大图
                            Dim sizeImage As Drawing.Size = mListView.LargeImageList.ImageSize
                            Dim newImage As Image = Utility.GetThumbnail(img, sizeImage, False, False)
                            If mListView.View = View.Details Then
                                img.Dispose()
                                newImage.Dispose()
                                Exit Sub
                            End If
                            '缩略图赋值
                            mListView.LargeImageList.Images.Add(item.Name, newImage)
                            item.ImageKey = item.Name
                            img.Dispose()
                            img = Nothing
                        End If
                    End If
                    Application.DoEvents()
                Next
                If IsCycle Then Exit While
                IsCycle = True
            End While
        Catch ex As Exception
            Common.Log("UpdateThumbnail" & ex.ToString)
        End Try
    End Sub

End Class
