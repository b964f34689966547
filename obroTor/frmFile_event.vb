' Event handlers for the file browser form: keyboard shortcuts, dragging device files out to the
' PC, UI-thread-safe list view updates, the file sharing device menu, toolbar buttons, and copying
' or locating item paths. Drag-out reads device paths from mDataObject, downloads them into a
' temporary folder through DownLoadToPC, and then swaps the data object's payload for the contents
' of mDownloadFiles. Other state is shared with the rest of the partial class: mCurrentItem,
' mTreeNodeType, mOldView, mCancel and the current list view.
Imports System.IO
Imports Welmero.CoreFoundation
Imports Welmero.Device
Imports Welmero.Components

Partial Public Class frmFile
    Inherits frmFileBase

    ''' <summary>
    ''' OnOpenFolderClick reads from mlvLib when the tree node type is MyFavorite and from mlvMain
    ''' otherwise.
    ''' </summary>
    Dim mlvMain As Welmero.Components.tbListView
    Dim mlvLib As Welmero.Components.tbListView
    ''' <summary>
    ''' When this is Pic, FocusRefreshButton leaves focus where it is.
    ''' </summary>
    Dim mLoadType As FileLoadType

    ''' <summary>
    ''' Climbs the Parent chain to the outermost control and returns its bounds. For a top-level
    ''' form, Location is in screen coordinates, so the result can be compared with
    ''' Control.MousePosition.
    ''' </summary>
    Private Function GetTopParentRect(ByVal ctl As Windows.Forms.Control) As System.Drawing.Rectangle
        Dim rec As Rectangle = Rectangle.Empty
        Do While ctl.Parent IsNot Nothing
            ctl = ctl.Parent
        Loop
        rec = New Rectangle(ctl.Location.X, ctl.Location.Y, ctl.Width, ctl.Height)
        Return rec
    End Function

    Private Sub OnLvwKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Enter opens the edit box only when there is a current item and the list view also has a
        ' selection.
        If e.KeyCode = Keys.Return AndAlso mCurrentItem IsNot Nothing Then
            If GetCurrentListView.SelectedItems IsNot Nothing AndAlso GetCurrentListView.SelectedItems.Count > 0 Then
                ShowEditBox(mCurrentItem)
            End If
        ElseIf e.Control AndAlso e.KeyCode = Keys.Delete Then
            ' Ctrl+Delete follows the Delete button's enabled state, so the shortcut cannot delete
            ' anything the button would not.
            If btnDelete.Enabled Then
                DoDelete()
            End If
        End If
    End Sub


    Private Sub OnQueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs)
        Dim formRect As Rectangle
        Dim selectedFiles As List(Of String)
        Dim files As List(Of String)
        Dim item As System.Windows.Forms.ListViewItem
        Dim tmpFiles As Object
        If e.Action = DragAction.Drop Then
            formRect = GetTopParentRect(Me)
            ' Drag-out only starts when the drop lands outside the application's top window; drops
            ' inside the form are left to normal handling.
            If Not formRect.Contains(Control.MousePosition) Then
                files = CType(mDataObject.GetData("", True), List(Of String))
                Dim lvw As ListView = GetCurrentListView()
                selectedFiles = New List(Of String)
                ' Each selected item's Tag is collected as a string and passed to DownLoadToPC
                ' along with the dragged paths.
                For Each item In lvw.SelectedItems
                    selectedFiles.Add(CStr(item.Tag))
                Next
                If files IsNot Nothing AndAlso files.Count > 0 Then
                    Dim tempFolder As String = Path.Combine(Folder.DragOutFolder, "")
                    Try
                        ' The drag-out folder is wiped first so files from an earlier drag are not
                        ' handed over again. Any failure, such as the folder not existing yet, is
                        ' ignored.
                        System.IO.Directory.Delete(tempFolder, True)
                    Catch ex As Exception

                    End Try
                    Folder.CheckFolder(tempFolder)
                    DownLoadToPC(tempFolder, files, "", True, False, selectedFiles)
                    selectedFiles.Clear()
                    selectedFiles = Nothing
                    ' Only when mDownloadFiles has entries is the data object's payload replaced
                    ' with its array, so the drop target receives those entries instead of the
                    ' original list.
                    If mDownloadFiles IsNot Nothing AndAlso mDownloadFiles.Count > 0 Then
                        tmpFiles = mDataObject.GetData("")
                        tmpFiles = mDownloadFiles.ToArray
                        mDataObject.SetData("", tmpFiles)
                    End If
                    e.Action = DragAction.Drop
                End If
            End If
        End If
    End Sub

    Public Sub AddListViewItem(ByVal lvw As System.Windows.Forms.ListView, ByVal lstItem As System.Collections.Generic.List(Of System.Windows.Forms.ListViewItem))
        ' Calls from a worker thread are marshalled to the UI thread. The re-entered call then
        ' takes the Else branch, and Invoke blocks until the items are added.
        If lvw.InvokeRequired Then
            lvw.Invoke(New AddListViewItemHandler(AddressOf AddListViewItem), lvw, lstItem)
        Else
            Dim item As ListViewItem
            For Each item In lstItem
                lvw.Items.Add(item)
            Next
        End If
    End Sub

    Private Sub ClearListViewItem(ByVal lvw As ListView)
        ' Same marshalling pattern as AddListViewItem.
        If lvw.InvokeRequired Then
            lvw.Invoke(New ClearListViewHandler(AddressOf ClearListViewItem), lvw)
        Else
            lvw.Items.Clear()
        End If
    End Sub

    Private Sub tbBtnFileSharingClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileSharing.Click
        Dim device As iPhoneDevice
        Me.menuFileSharing.SuspendLayout() '设置布局为“Suspend”，即暂停，停止布局，待条件完成之后，再通过调用 “ResumeLayout()”来完成。  
        Me.menuFileSharing.Items.Clear()
        ' Device entries are added only when more than one device is connected, and devices with
        ' an empty name are skipped. With a single device, the cleared menu is shown empty.
        If mDeviceManager.ConnectedDevices.Count > 1 Then
            For Each device In mDeviceManager.ConnectedDevices
                If device.DeviceName.Length = 0 Then
                    Continue For
                End If
                Dim da As New ToolStripMenuItem(device.DeviceName, mMainForm.GetDeviceIcon(device), AddressOf tbFileSharingDeviceSubItemClick)
                ' The device is kept in Tag so tbFileSharingDeviceSubItemClick can read it back.
                da.Tag = device
                Me.menuFileSharing.Items.AddRange(New System.Windows.Forms.ToolStripItem() {da})
            Next
        End If
        Me.menuFileSharing.ResumeLayout()
        menuFileSharing.Show(btnFileSharing, New Point(0, btnFileSharing.Bottom))
    End Sub

    Private Sub tbFileSharingDeviceSubItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As ToolStripMenuItem = sender
        Dim dev As iPhoneDevice = mnu.Tag
        ' Choosing the device that is already shown does nothing.
        If dev.Identifier = mDevice.Identifier Then Exit Sub
        mMainForm.ShowFileSharingByDevice(dev)
    End Sub

    Public Sub OnDeviceConnected(ByVal sender As Object, ByVal args As ConnectionChangedEventArgs)
        Try
            ' Moves the handling to the UI thread. Exceptions, such as Invoke on a form without a
            ' handle or one that is disposed, are swallowed.
            Me.Invoke(New EventHandler(Of ConnectionChangedEventArgs)(AddressOf OnDeviceConnectedInvoke), sender, args)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnDeviceConnectedInvoke(ByVal sender As Object, ByVal args As ConnectionChangedEventArgs)
        EnableBtnFileSharing()
    End Sub

    Private Sub EnableBtnFileSharing()
        Try
            ' Exactly one connected device hides the "more" indicator, which matches the empty
            ' device menu.
            If mDeviceManager.ConnectedDevices.Count = 1 Then
                btnFileSharing.tbIconMore = False

            Else
                btnFileSharing.tbIconMore = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SwitchListViewThumbnail()
        Dim lvw As tbListView
        lvw = CType(GetCurrentListView(), tbListView)
        If lvw Is Nothing Then Exit Sub
        '语音备忘录，小图标为最好看
        If mTreeNodeType <> TreeNodeType.VoiceMemo Then
            ' For types other than voice memos, the saved view is restored; Details view needs no
            ' further thumbnail work.
            lvw.View = mOldView
            SwitchThumbnail(lvw)
            If lvw.View = View.Details Then Exit Sub
        End If
        ' Search results and favorites get their columns rebuilt instead of the other-thumbnail
        ' update.
        If mTreeNodeType <> TreeNodeType.FileSearch AndAlso mTreeNodeType <> TreeNodeType.MyFavorite Then
            UpdateThumbnailOther(lvw)
        Else
            SetupListViewColumns(lvw)
        End If
    End Sub

    Private Sub FocusRefreshButton(ByVal btn As Welmero.Components.tbButton)
        If mLoadType <> FileLoadType.Pic AndAlso btnRefresh IsNot Nothing Then
            btnRefresh.Select()
        End If
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FocusRefreshButton(CType(sender, Welmero.Components.tbButton))
        Refresh_btn()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FocusRefreshButton(CType(sender, Welmero.Components.tbButton))
        DoDelete()
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        uploadContextMenu.Show(Me.btnUpload, New Point(0, btnUpload.Bottom))
    End Sub

    Private Sub OnCommandClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DoCommand()
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ExportToPC()

    End Sub

    Private Sub UploadFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuUploadFolder.Click
        UploadFolder()
    End Sub

    Private Sub OnDownloadMouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FocusRefreshButton(CType(sender, Welmero.Components.tbButton))
        CopySdFile()
    End Sub

    Private Sub OnActionButtonMouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FocusRefreshButton(CType(sender, Welmero.Components.tbButton))
        DoAction()
    End Sub

    Private Sub OnCancelMouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sets the cancel flag for the running download, hides the progress bar and collapses row
        ' 2 of the right-hand layout to zero height.
        mCancel = True  '取消下载
        pgbFileDownload.Visible = False
        TableLayoutPanelRight.RowStyles(2).Height = 0
    End Sub

    Private Sub CopyItemPath()
        Dim path As String
        path = ""
        Dim lvw As ListView = Me.GetCurrentListView
        ' Copies the first selected item's Name, or the tree node's Name when nothing is selected.
        ' A clipboard failure, for example when another process holds the clipboard, is ignored.
        If lvw.SelectedItems.Count > 0 Then
            path = lvw.SelectedItems(0).Name
        Else
            path = Me.tvwLeft.SelectedNode.Name
        End If
        Try
            System.Windows.Forms.Clipboard.SetText(path) '复制路径
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnOpenFolderClick()
        Dim lvw As ListView
        Dim itemPath As String
        If Me.mTreeNodeType = TreeNodeType.MyFavorite Then
            lvw = Me.mlvLib
        Else
            lvw = Me.mlvMain
        End If
        If lvw.SelectedItems.Count <= 0 Then
            Exit Sub
        End If
        itemPath = lvw.SelectedItems(0).Name
        ' Normalises the directory to exactly one trailing slash and then swaps the prefix. For
        ' example, "/var/mobile/Media/DCIM" becomes "/var/mobile/Media/DCIM/" and then
        ' "iTunes_Control/DCIM/".
        Dim folderPath As String = (mDevice.GetDirectoryName(itemPath).TrimEnd("/"c) & "/").Replace("/var/mobile/Media/", "iTunes_Control/")
        CloseFileInfo(folderPath)

        ' Items in mListView are looked up by their Name key, the item path. The match is selected
        ' and scrolled into view, and DoEvents lets the list repaint right away.
        If mListView.Items.ContainsKey(itemPath) Then
            mListView.Select()
            mListView.Items(itemPath).EnsureVisible()
            mListView.Items(itemPath).Selected = True
            Application.DoEvents()
        End If
    End Sub
End Class
