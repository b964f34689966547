' Implements the toolbar actions of the file form: uploading files picked in a dialog, exporting
' selected items to a local folder, refreshing the tree, creating folders, renaming, deleting from
' the device, and changing the selection. Each action works on the list view returned by
' GetCurrentListView and on the node selected in tvwLeft. Creating and renaming only start an
' in-place label edit and set mOperate, so the code that finishes the edit must read mOperate to
' know which operation to apply. Deletion runs on the UI thread, checks mCancel after each item
' and pumps messages between batches.
Imports Welmero.CoreFoundation
Imports Welmero.Components
Partial Public Class frmFile
	Inherits frmFileBase

#Region "private variables"
	''' <summary>
	''' 是否正在同步拷贝文件
	''' </summary>
	''' <remarks></remarks>
	Private bIsExporting As Boolean, _
	bCancel As Boolean, _
	strCurFolder As String
	''' <summary>
	''' Nothing here creates it, so it must be assigned before CopyFile reaches its file-sharing
	''' branch, which calls Clear on it.
	''' </summary>
	Private CloudLinks As Dictionary(Of String, FileSharingPackageInfo)
#End Region

#Region "private method"

	''' <summary>
	''' Cancelling the dialog does nothing; otherwise every chosen path is handed to
	''' UploadToPhoneThread in one list.
	''' </summary>
	Private Sub DoUpload()
		Dim fileDg As New OpenFileDialog()
		fileDg.FileName = "*.*"
		If mfrmType = FileFormType.Video Then
			' Video forms accept only the three listed extensions; every other form type accepts
			' any file.
			fileDg.Filter = String.Format("{0}视频文件|*.mp4;*.mov;*.m4v", "MP4,MOV,M4V")
		Else
			fileDg.Filter = "所有文件|*.*"
		End If
		fileDg.Multiselect = True
		fileDg.Title = "选择要上传文件"
		If fileDg.ShowDialog() = DialogResult.OK Then
			Dim lstFiles As New List(Of String)(), filenames() As String = fileDg.FileNames
			For Each f As String In filenames
				lstFiles.Add(f)
			Next
			UploadToPhoneThread(lstFiles)
		End If
	End Sub

	'从iOS设备同步文件到PC本地
	Private Sub DoExport()
		Dim listview As ListView = Me.GetCurrentListView()
		If listview.SelectedItems.Count = 0 Then Return

		' lstFiles holds device paths from item.Name, while lstPackage holds the trimmed display
		' texts.
		Dim lstFiles As New List(Of String), strSource As String
		Dim packageName As String = ""
		Dim bIsApp As Boolean = (mTreeNodeType = TreeNodeType.UserApp OrElse mTreeNodeType = TreeNodeType.SystemApp)
		Dim lstPackage As New List(Of String)	'文件共享包名

		For Each item As ListViewItem In listview.SelectedItems
			lstFiles.Add(item.Name)
			packageName = packageName & ";" & item.Text
			lstPackage.Add(item.Text.Trim())
		Next
		' Texts are joined with a leading ';', so "a.txt" and "b.txt" give ";a.txt;b.txt", which
		' becomes "a.txt;b.txt", is cut to 100 characters, and has illegal Windows characters
		' replaced before it is suggested as the file name.
		packageName = packageName.TrimStart(";"c)
		If packageName.Length > 100 Then
			packageName = packageName.Substring(0, 100)
		End If
		packageName = Welmero.CoreFoundation.Common.ReplaceWinIllegalName(packageName)

		Dim sendFolder As New SaveFileDialog()
		sendFolder.Filter = "文件|*.*"
		sendFolder.Title = "选择/新建保存到本地的文件夹"
		sendFolder.FileName = packageName

		If sendFolder.ShowDialog() = DialogResult.OK Then
			' Only the folder of the chosen path is the destination; the full path is passed as
			' the file name only when exactly one item is selected, so a single item can be saved
			' under the typed name.
			strSource = IO.Path.GetDirectoryName(sendFolder.FileName)
			Dim strFileName As String = ""
			If lstFiles IsNot Nothing AndAlso lstFiles.Count = 1 Then
				strFileName = sendFolder.FileName
			End If

			Me.DownLoadToPC(strSource, lstFiles, strFileName, True, True, lstPackage)
			lstPackage.Clear()
			lstPackage = Nothing
		End If
	End Sub

	''' <summary>
	''' Favorites do nothing; a file-sharing node equal to strCurFolder reloads the Cloud node; any
	''' other selected node is refreshed through UpdateData, and empty trees on file-sharing or
	''' video forms are rebuilt with InitControls.
	''' </summary>
	Private Sub CopyFile()
		Dim treenode As TreeNode = tvwLeft.SelectedNode
		If mTreeNodeType = TreeNodeType.MyFavorite Then
			Exit Sub
		End If
		If mTreeNodeType = TreeNodeType.FileSharing AndAlso treenode IsNot Nothing AndAlso treenode.Name = strCurFolder Then
			bCancel = False
			bIsExporting = False
			CloudLinks.Clear()
			Me.LoadTreeNode(TreeNodeType.Cloud, tvwLeft.SelectedNode)
			Exit Sub
		End If
		If treenode IsNot Nothing Then
			UpdateData(treenode, True, True)
		End If
		If mfrmType = FileFormType.FileSharing OrElse mfrmType = FileFormType.Video Then
			If tvwLeft.Nodes.Count = 0 Then
				CType(Me, tbBaseForm).InitControls()
			End If
		End If
	End Sub

	''' <summary>
	''' 新建文件夹
	''' </summary>
	''' <remarks></remarks>
	Private Sub DoCreateFolder()
		If tvwLeft.SelectedNode Is Nothing Then Exit Sub
		Dim value As String = GetUnderLineValue(mCurrentSelectPath, "file")
		' The trailing slash is trimmed and re-added so the path has exactly one, e.g. "/Docs/"
		' and "/Docs" both give "/Docs/" before the new name is appended.
		Dim subitem As String = Me.GetValidPath(tvwLeft.SelectedNode.Name.TrimEnd("/"c) & "/") & value

		Dim listview As ListView = Me.GetCurrentListView()

		Dim item As New ListViewItem()
		With item
			.Name = subitem
			.Text = value
			.ImageKey = CStr(GetExtension("", listview.View = View.LargeIcon, True))
			' Four empty subitems give the new row its detail columns.
			.SubItems.Add("")
			.SubItems.Add("")
			.SubItems.Add("")
			.SubItems.Add("")
			.Tag = ListViewItemType.Folder	'标示这个是文件夹
		End With

		listview.Items.Add(item)
		' mOperate is set before BeginEdit so the label-edit handler treats the row as a new
		' folder.
		mOperate = FileOperate.NewFolder
		item.BeginEdit()
	End Sub

	''' <summary>
	''' 重命名选中的项目
	''' </summary>
	''' <remarks></remarks>
	Private Sub DoRename()
		Dim listview As ListView = Me.GetCurrentListView()
		If listview Is Nothing Then Return
		If listview.SelectedItems.Count > 0 Then
			' Only the first selected item is renamed.
			listview.SelectedItems(0).BeginEdit()
			mOperate = FileOperate.Rename
		End If
	End Sub

	''' <summary>
	''' 切换ListView中各项的选中状态
	''' </summary>
	''' <remarks></remarks>
	Private Sub SwitchSelection()
		' Inverts each item's selection.
		Dim listview As ListView = Me.GetCurrentListView()
		For Each item As ListViewItem In listview.Items
			item.Selected = Not item.Selected
		Next
	End Sub
#End Region

	Public Sub DoDelete()
		Try
			Dim listview As ListView = Me.GetCurrentListView()
			If listview.SelectedItems.Count > 0 Then

				Dim myResult As MessageInfoResult
				Dim infoForm As New MessageForm(Language, MessageInfoType.OKCancel, _
					String.Format("您确实要删除{0}个文件吗？此操作会影响PC机上的同步源！", listview.SelectedItems.Count), False)
				infoForm.ShowDialog(Me)

				myResult = infoForm.MessageInfoResult
				If myResult <> MessageInfoResult.OK Then
					Return
				End If
				Me.SetUploadStatus(False)
				' The selection is copied because removing items from the list view changes
				' SelectedItems during the loop.
				Dim listDelItem As New List(Of ListViewItem)
				For Each item As ListViewItem In listview.SelectedItems
					listDelItem.Add(item)
				Next
				Dim afc As IntPtr = Me.GetAfcHandle()
				Me.mCancel = False
				Me.UpdateTranslateStatus(False)
				Dim list As New List(Of ListViewItem)
				'如果有几个，第一个取消，其余的的不继续了
				For Each item As ListViewItem In listDelItem
					Dim key As String = item.Name
					Me.ShowProgress(IO.Path.GetFileName(key), 10, 10, ProgressAction.Delete)
					' Folders are deleted recursively with OnFileDeleted as callback; the matching
					' tree node is removed only if the delete was not cancelled.
					If item.Tag = ListViewItemType.Folder Then
						mDevice.DeleteFolder(afc, key, True, New Welmero.Device.FileDeleteHandler(AddressOf OnFileDeleted))
						If Not mCancel Then
							Dim treeNodes As TreeNode() = Me.tvwLeft.Nodes.Find(key, True)
							If treeNodes IsNot Nothing AndAlso treeNodes.Length > 0 Then
								treeNodes(0).Remove()
							End If
						End If
					Else
						mDevice.DeleteFile(afc, key)
					End If
					' On cancel the current item stays in the list even though its delete call has
					' already run.
					If mCancel Then Exit For
					list.Add(item)
					' Rows are removed in batches of 30: 65 deleted items give two batches in the
					' loop and the last 5 after it.
					If list.Count = 30 Then
						For Each ditem As ListViewItem In list
							listview.Items.Remove(ditem)
						Next
						list.Clear()
						Application.DoEvents()
					End If
				Next
				If list.Count > 0 Then
					For Each xitem As ListViewItem In list
						listview.Items.Remove(xitem)
					Next
					list.Clear()
					Application.DoEvents()
				End If
				mCancel = False
				Me.ShowProgress("删除完毕!", 10, 10, ProgressAction.Completed)
				Me.RefreshTitle(Me.GetCurrentListView().Items.Count)
				' Keeps the completed message visible for half a second before controls are
				' re-enabled.
				System.Threading.Thread.Sleep(500)
				Me.UpdateTranslateStatus(True)
				Me.SetUploadStatus(True)
				' Delete and export stay enabled only while something remains selected.
				Dim btnStatus As Boolean = Me.HasSelectedItem

				Me.btnDelete.Enabled = btnStatus
				Me.btnExport.Enabled = btnStatus
			End If
		Catch ex As Exception
			' Re-enables transfer and upload controls so an error does not leave them disabled.
			Me.UpdateTranslateStatus(True)
			Me.SetUploadStatus(True)
			ShowInfo(ex.ToString())
		End Try
	End Sub

	''' <summary>
	''' 选择所有的项目
	''' </summary>
	''' <remarks></remarks>
	Private Sub SelectAllItems()
		' Selects every row of the current list view.
		For Each lvi As ListViewItem In Me.GetCurrentListView().Items
			lvi.Selected = True
		Next
	End Sub

	''' <summary>
	''' 取消选择所有的项目
	''' </summary>
	''' <remarks></remarks>
	Private Sub CancelSelectAll()
		' Clears the selection of every row.
		For Each lvi As ListViewItem In Me.GetCurrentListView().Items
			lvi.Selected = False
		Next
	End Sub

End Class
