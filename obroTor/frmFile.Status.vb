' Keeps the file form's toolbar buttons and context-menu items in step with the form type, the
' kind of tree node being shown and the current list selection. The methods that touch controls
' re-invoke themselves through a delegate when called off the UI thread, so worker code can call
' them directly. Other members add list items, show or hide the transfer progress row, and give
' tree nodes an empty placeholder child so they can be expanded. Image lists are rebuilt from
' imlSmall and imlLarge, with large images reduced to thumbnails.
Imports Welmero.Utilities
Imports Welmero.CoreFoundation
Imports Welmero.Components
Imports Welmero.Domain

Partial Public Class frmFile
    Inherits frmFileBase

#Region "公用方法"
    ''' <summary>
    ''' Recomputes Visible and Enabled for each button and menu item from mfrmType, mTreeNodeType
    ''' and the selection. Called off the UI thread, it re-invokes itself there and returns at once.
    ''' </summary>
    Public Sub UpdateButtonStatus()
        If InvokeRequired Then
            Invoke(New UpdateButtonStatusHandler(AddressOf UpdateButtonStatus))
            Exit Sub
        End If

        ' Both selection flags are read once, so every case below works from the same snapshot.
        Dim blnSingleSelected As Boolean = CheckSingleSelected()
        Dim blnSelected As Boolean = CheckSelected()
        Dim blnPackageEnabled As Boolean
        Dim package As FileSharingPackageInfo

        ' Hiding by form type runs before the node-type cases and is never undone here. Document,
        ' FileSharing and Video forms lose copy path, add to favorites and two separators. UDisk
        ' forms lose add to favorites and a different separator.
        If mfrmType = FileFormType.Document OrElse mfrmType = FileFormType.FileSharing OrElse mfrmType = FileFormType.Video Then
            tsmiCopyPath.Visible = False
            tsmiAddToMyFavorite.Visible = False
            tssl1.Visible = False
            tssl3.Visible = False
        ElseIf mfrmType = FileFormType.UDisk Then
            tsmiAddToMyFavorite.Visible = False
            tssl2.Visible = False
        End If
        ' Open folder is hidden again on every call, and only the MyFavorite and FileSearch cases
        ' show it.
        tsmiOpenFolder.Visible = False
        pnl_Container.ContextMenuStrip = munOperate

        Select Case mTreeNodeType
            Case TreeNodeType.MyFavorite
                btnNewFolder.Enabled = False
                btnDelete.Enabled = blnSelected
                btnRefresh.Enabled = True
                btnUpload.Enabled = False
                btnExport.Enabled = False
                tsmiOpenFolder.Visible = True
                tsmiOpenFolder.Enabled = True
                tsmiCopyPath.Enabled = blnSingleSelected
                tsmiUploadToPhone.Enabled = False
                tsmiUploadDirectory.Enabled = False
                tsmiDownLoadToPC.Enabled = False
                tsmiRefresh.Enabled = True
                tsmiNewFolder.Enabled = False
                tsmiRename.Enabled = blnSelected
                tsmiDelete.Enabled = blnSelected
                tsmiAddToMyFavorite.Enabled = False
                tsmiCopyFromPC.Enabled = False

            Case TreeNodeType.FileSearch
                btnNewFolder.Enabled = False
                btnDelete.Enabled = blnSelected
                btnRefresh.Enabled = False
                btnUpload.Enabled = False
                btnExport.Enabled = blnSelected
                tsmiOpenFolder.Visible = True
                tsmiCopyPath.Enabled = blnSingleSelected
                tsmiOpenFolder.Enabled = blnSingleSelected
                tsmiUploadToPhone.Enabled = False
                tsmiUploadDirectory.Enabled = False
                tsmiDownLoadToPC.Enabled = blnSelected
                tsmiRefresh.Enabled = False
                tsmiNewFolder.Enabled = False
                tsmiRename.Enabled = blnSelected
                tsmiDelete.Enabled = blnSelected
                tsmiAddToMyFavorite.Enabled = CheckAddToMyFavorite()
                tsmiCopyFromPC.Enabled = False

            Case TreeNodeType.FileSharing
                ' Go up is enabled only when a selected tree node has a parent. A top-level node
                ' or no selection disables it.
                If tvwLeft.SelectedNode IsNot Nothing Then
                    If tvwLeft.SelectedNode.Parent IsNot Nothing Then
                        btnGoUpControl.Enabled = True
                    Else
                        btnGoUpControl.Enabled = False
                    End If
                Else
                    btnGoUpControl.Enabled = False
                End If
                ' Creating and uploading depend on CheckCurrentPackage. Delete, export, rename and
                ' download depend only on the selection.
                blnPackageEnabled = CheckCurrentPackage()
                btnNewFolder.Enabled = blnPackageEnabled
                btnDelete.Enabled = blnSelected
                btnRefresh.Enabled = True
                btnUpload.Enabled = blnPackageEnabled
                btnExport.Enabled = blnSelected
                tsmiCopyPath.Enabled = False
                tsmiUploadToPhone.Enabled = blnPackageEnabled
                tsmiUploadDirectory.Enabled = blnPackageEnabled
                tsmiDownLoadToPC.Enabled = blnSelected
                tsmiRefresh.Enabled = True
                tsmiNewFolder.Enabled = blnPackageEnabled
                tsmiRename.Enabled = blnSelected
                tsmiDelete.Enabled = blnSelected
                tsmiAddToMyFavorite.Enabled = False
                tsmiCopyFromPC.Enabled = CheckPackageCopyFromPC()

            ' These node kinds are browse-only. Refresh stays on, and copy path is allowed for
            ' exactly one selected item.
            Case TreeNodeType.Device, TreeNodeType.Common, TreeNodeType.FileSystem
                btnNewFolder.Enabled = False
                btnDelete.Enabled = False
                btnRefresh.Enabled = True
                btnUpload.Enabled = False
                btnExport.Enabled = False
                tsmiCopyPath.Enabled = blnSingleSelected
                tsmiUploadToPhone.Enabled = False
                tsmiUploadDirectory.Enabled = False
                tsmiDownLoadToPC.Enabled = False
                tsmiRefresh.Enabled = True
                tsmiNewFolder.Enabled = False
                tsmiRename.Enabled = False
                tsmiDelete.Enabled = False
                tsmiAddToMyFavorite.Enabled = False
                tsmiCopyFromPC.Enabled = False

            Case TreeNodeType.Document
                ' The result of CheckCurrentPackage is discarded here. Whether editing is offered
                ' depends on whether GetCurrentPackage returns a FileSharingPackageInfo.
                CheckCurrentPackage()
                package = CType(GetCurrentPackage(), FileSharingPackageInfo)
                If package IsNot Nothing Then
                    btnNewFolder.Enabled = True
                    btnDelete.Enabled = blnSelected
                    btnRefresh.Enabled = True
                    btnUpload.Enabled = True
                    btnExport.Enabled = blnSelected
                    tsmiCopyPath.Enabled = True
                    tsmiUploadToPhone.Enabled = True
                    tsmiUploadDirectory.Enabled = True
                    tsmiDownLoadToPC.Enabled = blnSelected
                    tsmiRefresh.Enabled = True
                    tsmiNewFolder.Enabled = True
                    tsmiRename.Enabled = blnSelected
                    tsmiDelete.Enabled = blnSelected
                    tsmiAddToMyFavorite.Enabled = mTreeNodeType = TreeNodeType.Media OrElse mTreeNodeType = TreeNodeType.Root OrElse mTreeNodeType = TreeNodeType.Other
                    tsmiCopyFromPC.Enabled = CheckCopyFromPC()
                Else
                    ' With no package, only the toolbar buttons are reset and lvwRight loses its
                    ' context menu, so the menu items set by earlier calls are left untouched.
                    lvwRight.ContextMenuStrip = Nothing
                    btnNewFolder.Enabled = False
                    btnDelete.Enabled = False
                    btnRefresh.Enabled = False
                    btnUpload.Enabled = False
                    btnExport.Enabled = False
                End If

            ' Every other node kind gets full editing. Add to favorites is offered only for Media,
            ' Root, Other and UDisk nodes.
            Case Else
                btnNewFolder.Enabled = True
                btnDelete.Enabled = blnSelected
                btnRefresh.Enabled = True
                btnUpload.Enabled = True
                btnExport.Enabled = blnSelected
                tsmiCopyPath.Enabled = True
                tsmiUploadToPhone.Enabled = True
                tsmiUploadDirectory.Enabled = True
                tsmiDownLoadToPC.Enabled = blnSelected
                tsmiRefresh.Enabled = True
                tsmiNewFolder.Enabled = True
                tsmiRename.Enabled = blnSelected
                tsmiDelete.Enabled = blnSelected
                tsmiAddToMyFavorite.Enabled = mTreeNodeType = TreeNodeType.Media OrElse mTreeNodeType = TreeNodeType.Root OrElse mTreeNodeType = TreeNodeType.Other OrElse mTreeNodeType = TreeNodeType.UDisk
                tsmiCopyFromPC.Enabled = CheckCopyFromPC()
        End Select
        ' The menu's Opening applies the paste state decided here.
        CopyPaste = tsmiCopyFromPC.Enabled
    End Sub

    ''' <summary>
    ''' Adds items to lvw on the thread that owns it. With blnCheckExist, an item whose Name key is
    ''' already present first causes every existing item with the same Text to be removed, so an
    ''' item with Name "a.txt" and Text "a.txt" replaces the old row instead of duplicating it.
    ''' </summary>
    Public Overrides Sub AddItemToListView(ByVal lvw As ListView, ByVal itemList As List(Of ListViewItem), Optional ByVal blnCheckExist As Boolean = False)
        If lvw.InvokeRequired Then
            lvw.Invoke(New AddItemToListViewHandler(AddressOf AddItemToListView), lvw, itemList, blnCheckExist)
        Else
            ' Returning on an empty list also keeps the itemList(itemList.Count - 1) lookup below
            ' valid.
            If itemList.Count = 0 Then Exit Sub
            lvw.SuspendLayout()
            For Each item As ListViewItem In itemList
                If blnCheckExist AndAlso lvw.Items.ContainsKey(item.Name) Then
                    For Each lvwItem As ListViewItem In lvw.Items
                        If lvwItem.Text = item.Text Then
                            lvw.Items.Remove(lvwItem)
                        End If
                    Next
                End If
                lvw.Items.Add(item)
            Next
            ' Scrolls to the last added item and focuses the list, so a batch leaves its newest
            ' entry in view.
            itemList(itemList.Count - 1).EnsureVisible()
            lvw.Focus()
            lvw.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' When blnEnable is False, the progress panel is shown and tlpMain row 2 is given 30 pixels.
    ''' When it is True, the panel is hidden and the row collapses to 0 so the rest of the layout
    ''' fills the space.
    ''' </summary>
    Public Overrides Sub UpdateTranslateStatus(ByVal blnEnable As Boolean)
        If InvokeRequired Then
            Invoke(New UpdateTranslateStatusHandler(AddressOf UpdateTranslateStatus), blnEnable)
        Else
            pnlShowProgress.Visible = Not blnEnable
            If pnlShowProgress.Visible Then
                tlpMain.RowStyles(2).Height = 30
            Else
                tlpMain.RowStyles(2).Height = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the placeholder only when the device reports subdirectories.
    ''' </summary>
    Private Sub AddTempNode(ByVal node As TreeNode)
        AddTempNode(node, False)
    End Sub

    ''' <summary>
    ''' The empty child node makes the tree draw an expand marker before the real children are
    ''' loaded. node.Name is used as the device path, and blnForce skips the device query.
    ''' </summary>
    Private Sub AddTempNode(ByVal node As TreeNode, ByVal blnForce As Boolean)
        If blnForce OrElse mDevice.HasDirectories(node.Name, New String() {}) Then
            node.Nodes.Add("")
        End If
    End Sub

    Private Sub ResetStatus()
    End Sub
#End Region

#Region "文件导入"
    ''' <summary>
    ''' Adds to lvwDetail only when no item with the same Name key exists, so repeated imports of
    ''' one file are ignored rather than replaced.
    ''' </summary>
    Private Sub AddListViewItem(ByVal item As System.Windows.Forms.ListViewItem)
        If InvokeRequired Then
            Invoke(New AddListViewItemHandler(AddressOf AddListViewItem), item)
        ElseIf Not lvwDetail.Items.ContainsKey(item.Name) Then
            lvwDetail.Items.Add(item)
        End If
    End Sub
#End Region

#Region "程序初始化"
    ''' <summary>
    ''' Rebuilds the device image lists under the same keys as imlSmall and imlLarge, so an ImageKey
    ''' resolves in either set. File sharing icons are added only for FileSharing nodes, after the
    ''' shared images.
    ''' </summary>
    Private Sub LoadImageResource()
        If InvokeRequired Then
            Invoke(New LoadImageHandler(AddressOf LoadImageResource))
        Else
            ' Clearing first means a repeated call rebuilds the lists instead of appending to
            ' them.
            imlDeviceSmall.Images.Clear()
            imlDeviceLarge.Images.Clear()
            For Each keyName As String In imlSmall.Images.Keys
                imlDeviceSmall.Images.Add(keyName, imlSmall.Images.Item(keyName))
            Next
            For Each keyName As String In imlLarge.Images.Keys
                ' Each large image is passed to GetThumbnail with imlLarge's own ImageSize before
                ' it is stored.
                Dim thumbnail As Image = Utility.GetThumbnail(imlLarge.Images.Item(keyName), imlLarge.ImageSize, False)
                imlDeviceLarge.Images.Add(keyName, thumbnail)
            Next
            If mTreeNodeType = TreeNodeType.FileSharing Then
                LoadFileSharingIcons()
            End If
            ' DoEvents lets pending window messages run after the copy, before control returns to
            ' the caller.
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Does the same rebuild for the view image lists, large images included, but never adds file
    ''' sharing icons.
    ''' </summary>
    Private Sub LoadSmallImages()
        If Me.InvokeRequired Then
            Invoke(New LoadImageHandler(AddressOf LoadSmallImages))
        Else
            imlViewSmall.Images.Clear()
            imlViewLarge.Images.Clear()
            For Each keyName As String In imlSmall.Images.Keys
                imlViewSmall.Images.Add(keyName, imlSmall.Images.Item(keyName))
            Next
            For Each keyName As String In imlLarge.Images.Keys
                Dim thumbnail As Image = Utility.GetThumbnail(imlLarge.Images.Item(keyName), imlLarge.ImageSize, False)
                imlViewLarge.Images.Add(keyName, thumbnail)
            Next
            Application.DoEvents()
        End If
    End Sub
#End Region

#Region "获取上级目录路径"
    ''' <summary>
    ''' Returns a fixed root, not the direct parent. The match ignores case, so
    ''' "/private/var/mobile/Media/DCIM/100APPLE" gives "/private/var/mobile/Media/", and
    ''' "/private/var/mobile/Library" gives "/private/var/mobile/"; any other folder gives "/".
    ''' </summary>
    Private Function GetUpperPath() As String
        ' The folder comes from mDevice.UpperDirectory rather than a parameter, so the result
        ' follows whatever the device object currently holds.
        Dim strDirectory As String = mDevice.UpperDirectory
        Dim strPath As String = "/private/var/mobile/"
        If strDirectory.ToLower.StartsWith("/private/var/mobile/media/") Then
            strPath = strPath & "Media/"
        ElseIf strDirectory.ToLower.StartsWith("/private/var/mobile/") Then
            strPath = strPath & ""
        Else
            strPath = "/"
        End If
        Return strPath
    End Function
#End Region

End Class
