' Manages the transfer list of a download window: it resolves netdisk addresses before starting
' downloads and handles the list's right-click menu. DownloadCheckNetdisk asks CoreDownloadHelper
' to analyse an item's URL and registers a public handler on the result, found by reflection. When
' analysis completes, Analyse115DownloadUrlForm_CompleteAsyncAnalyseUrlHandler swaps in the
' resolved URL and starts the item, then takes the next waiting item from
' download115Url_TaskQueue. isAnalyzing115Url tracks whether this chain is running. Menu state and
' each menu action are driven by the status image in each row's m_cImageStyle cell.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Web
Imports Welmero.Components
Imports Welmero.CoreFoundation

Partial Public Class MainForm
	Inherits tbBaseGuiForm
	
	Private dgvTransfer As tbDataGridView
	''' <summary>
	''' Chooses how AddDownloadTask adds items: while False, the whole list is reloaded rather than
	''' a single row being inserted.
	''' </summary>
	Private firstLoadForm As Boolean
	
	'下载管理
	
	'115地址,等待分析的任务id
	Private download115Url_TaskIDList As New List(Of Long)
	'115地址,等待分析的任务
	Private download115Url_TaskQueue As New Queue(Of MultiThreadDownloadItem)
	''' <summary>
	''' True from the start of DownloadCheckNetdisk until a completion finds
	''' download115Url_TaskQueue empty.
	''' </summary>
	Private isAnalyzing115Url As Boolean

	''' <summary>
	''' 根据存储网址,判断该网址所属的网盘,然后分析下载地址
	''' </summary>
	''' <param name="item"></param>
	Private Sub DownloadCheckNetdisk(ByVal item As MultiThreadDownloadItem)
		' Set before any work, so the flag covers the whole analysis until the completion handler
		' clears it.
		isAnalyzing115Url = True
		Try
			'检查网址是否是网盘地址
			Dim source As NetDiskSource = Utility.CheckUrlIsNetDisk(item.ItemInfo.Url)
			' The result is late-bound, so the members used on it later are resolved at runtime.
			Dim analyseResult As Object = CoreDownloadHelper.Instance().Analyse115DownloadUrlForm(source, item, Language, Me)
			Dim handlerName As String

			'查找处理分析结果的方法
			handlerName = String.Empty
			Dim tmpDownType As Type = Me.GetType()
			Dim tmpMethod() As MethodInfo = tmpDownType.GetMethods()

			If tmpMethod IsNot Nothing Then
				Dim cnt As Integer = 0
				' Take the first public method whose parameters are exactly (Object,
				' MultiThreadDownloadItem); GetMethods returns methods in no fixed order, so if
				' several match, which one is used is unspecified.
				While cnt < tmpMethod.Length
					Dim p As ParameterInfo() = tmpMethod(cnt).GetParameters()
					If p IsNot Nothing AndAlso p.Length = 2 Then
						If p(0).ParameterType Is GetType(Object) AndAlso p(1).ParameterType Is GetType(MultiThreadDownloadItem) Then
							handlerName = tmpMethod(cnt).Name
							Exit While
						End If
					End If

					cnt += 1
				End While
			End If

			' If no method has the right signature, the address is not analysed and the item
			' starts with its original URL.
			If handlerName = String.Empty Then
				_DownManage.Start(item)
				isAnalyzing115Url = False
				Return
			End If
			CoreDownloadHelper.Instance().LoadCompleteAsyncAnalyseUrlEvent(analyseResult, Me, handlerName)

			' Guards against duplicate IDs if the same task is checked twice before it completes;
			' the handler removes the ID again.
			If download115Url_TaskIDList.Contains(item.ItemInfo.TaskID) = False Then
				download115Url_TaskIDList.Add(item.ItemInfo.TaskID)
			End If

			With analyseResult
				.Close()
			End With

		Catch ex As Exception
			Common.LogException(ex.ToString())
		End Try
	End Sub

	''' <summary>
	''' 处理115分析连接的事件处理函数
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="item"></param>
	Public Sub Analyse115DownloadUrlForm_CompleteAsyncAnalyseUrlHandler(ByVal sender As Object, ByVal item As MultiThreadDownloadItem)
		Try
			If download115Url_TaskIDList.Contains(item.ItemInfo.TaskID) Then
				'任务解析完成,从队列中移除
				download115Url_TaskIDList.Remove(item.ItemInfo.TaskID)
			End If
			Dim msg As String = ""
			' sender is typed Object, so CompleteAsyncAnalyseUrl and DownloadUrl are resolved at
			' runtime; if they are missing, an exception is thrown and then logged.
			With sender
				' On success the resolved address replaces the item's URL and is passed as a
				' single-entry list, and the item starts; without one nothing is downloaded.
				If .CompleteAsyncAnalyseUrl() = True Then
					item.ItemInfo.Url = .DownloadUrl
					Dim downloadPageList As New List(Of KeyValuePair(Of String, String))
					downloadPageList.Add(New KeyValuePair(Of String, String)(.DownloadUrl, ""))
					_DownManage.Update115DownloadUrls(item, downloadPageList)
					_DownManage.Start(item)
				End If
			End With
		Catch ex As Exception
			Common.LogException(ex.ToString())
		End Try
		' Runs outside the Try, so the queue still advances after a failed or logged analysis; the
		' flag is cleared only when nothing is waiting.
		If download115Url_TaskQueue.Count > 0 Then
			Dim tmpDownloadTask As MultiThreadDownloadItem = download115Url_TaskQueue.Dequeue()
			DownloadCheckNetdisk(tmpDownloadTask)
		Else
			isAnalyzing115Url = False
		End If
	End Sub
	
	Private Sub menuItemStart_Click(sender As Object, e As EventArgs) Handles menuItemStart.Click
		For Each r As DataGridViewRow In dgvTransfer.SelectedRows
			Dim img As tbDataGridViewImageCellEX = DirectCast(r.Cells("m_cImageStyle"), tbDataGridViewImageCellEX)
			' Only rows showing Pause or Fail are started; every other status is skipped.
			If img.tbImageStyle <> Status.Pause AndAlso Status.Fail <> img.tbImageStyle Then
				Continue For
			End If
			Dim item As MultiThreadDownloadItem = DirectCast(r.Tag, MultiThreadDownloadItem)
			_DownManage.Start(item)
		Next
	End Sub
	
	Private Sub menuItemStop_Click(sender As Object, e As EventArgs) Handles menuItemStop.Click
		Dim hasCompleted As Boolean = False
		' hasCompleted becomes True if any selected row is Complete.
		For Each r As tbDataGridViewRow In dgvTransfer.SelectedRows
			Dim img As tbDataGridViewImageCellEX = DirectCast(r.Cells("m_cImageStyle"), tbDataGridViewImageCellEX)
			If img.tbImageStyle = Status.Complete Then
				hasCompleted = True
				Exit For
			End If
		Next
		StopTasks(dgvTransfer.SelectedRows, hasCompleted)
	End Sub
	
	''' <summary>
	''' 传输列表,单击打开所在文件夹
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub menuItemOpen_Click(sender As Object, e As EventArgs) Handles menuItemOpen.Click
		Dim fullName As String = String.Empty
		Dim item As MultiThreadDownloadItem
		Dim img As tbDataGridViewImageCellEX
		
		' Both guards return silently, so the menu does nothing with no selection; with several
		' rows selected only the first is used.
		If dgvTransfer.SelectedRows Is Nothing Then
			Return
		End If
		
		If dgvTransfer.SelectedRows.Count <= 0 Then
			Return
		End If
		
		item = DirectCast(dgvTransfer.SelectedRows(0).Tag, MultiThreadDownloadItem)
		
		img = DirectCast(dgvTransfer.SelectedRows(0).Cells("m_cImageStyle"), tbDataGridViewImageCellEX)
		fullName = ""
		' A file that is not finished is still at its temporary path; only a Complete row points
		' at the final FilePath.
		If img.tbImageStyle <> Status.Complete Then
			fullName = item.ItemInfo.TempPath
		Else
			fullName = item.ItemInfo.FilePath
		End If
		
		' If the chosen path is missing, a message dialog is shown and Explorer is not opened.
		If File.Exists(fullName) = False Then
			Dim msg As String = ""
			Dim msgForm As New MessageForm(Language, MessageInfoType.OK, msg, False)
			msgForm.ShowDialog(Me)
			Return
		End If
		Common.OpenExplorer(fullName)
	End Sub
	
	''' <summary>
	''' 检查是否有任务,没有任务时不显示菜单
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub menuDownload_Opening(sender As Object, e As CancelEventArgs) Handles menuDownload.Opening
		' Cancelling Opening stops the menu from appearing at all when the list is empty.
		If dgvTransfer.Rows.Count > 0 Then
			SetMenuItemState()
		Else
			e.Cancel = True
		End If
	End Sub
	
	Private Sub menuItemSelectAll_Click(sender As Object, e As EventArgs) Handles menuItemSelectAll.Click
		If dgvTransfer Is Nothing Then
			Return
		End If
		For Each row As tbDataGridViewRow In dgvTransfer.Rows
			' Hidden rows keep their current selection state, so only the visible rows are added.
			If row.Visible Then
				row.Selected = True
			End If
		Next
	End Sub
	
	''' <summary>
	''' 复制下载地址到粘贴板
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub menuItemCopyAddress_Click(sender As Object, e As EventArgs) Handles menuItemCopyAddress.Click
		If dgvTransfer Is Nothing Then
			Return
		End If
		Dim row As DataGridViewRow = dgvTransfer.SelectedRows(0)
		Dim item As MultiThreadDownloadItem = DirectCast(row.Tag, MultiThreadDownloadItem)
		Dim url As String = item.ItemInfo.Url.ToString()
		Try
			' An empty URL leaves the clipboard as it was; errors from the clipboard are caught
			' and ignored.
			If url.Length > 0 Then
				Clipboard.Clear()
				Clipboard.SetText(url, TextDataFormat.Text)
			End If
		Catch ex As Exception
			
		End Try
	End Sub
	
	''' <summary>
	''' 检查各种状态决定菜单项是否可用
	''' </summary>
	Private Sub SetMenuItemState()
		' With zero or several rows selected, Start and Stop stay enabled because their handlers
		' act on each row, and Start skips rows that are not Pause or Fail.
		If dgvTransfer.SelectedRows.Count <> 1 Then
			menuItemOpen.Enabled = False
			menuItemCopyAddress.Enabled = False
			menuItemStart.Enabled = True
			menuItemStop.Enabled = True
		Else
			menuItemOpen.Enabled = True
			menuItemCopyAddress.Enabled = True
			Dim img As tbDataGridViewImageCellEX = DirectCast(dgvTransfer.SelectedRows(0).Cells("m_cImageStyle"), tbDataGridViewImageCellEX)
			' For example, one row showing Download gives Start off and Stop on; a status not
			' listed here leaves both items as they were.
			Select Case img.tbImageStyle
				Case Status.Fail
					menuItemStart.Enabled = True
					menuItemStop.Enabled = False
				Case Status.Complete
					menuItemStart.Enabled = False
					menuItemStop.Enabled = False
				Case Status.Pause
					menuItemStart.Enabled = True
					menuItemStop.Enabled = False
				Case Status.Download
					menuItemStart.Enabled = False
					menuItemStop.Enabled = True
				Case Status.DownloadWaiting
					menuItemStart.Enabled = False
					menuItemStop.Enabled = True
			End Select
		End If
	End Sub
	
	Private Sub LocatedFileDirToolStripMenuItemClick(sender As Object, e As EventArgs)
		Bangding()
	End Sub
	
	Private Sub ShowAboutForm()
		' Only one About window is allowed; if one exists, nothing happens.
		If Common.CheckFormExist(GetType(AboutForm)) IsNot Nothing Then
			Return
		End If
		Dim form As New AboutForm()
		' A minimized form cannot serve as a sensible owner, so the dialog is shown without one
		' and centred on the screen.
		If Me.WindowState = FormWindowState.Minimized Then
			form.StartPosition = FormStartPosition.CenterScreen
			form.ShowDialog()
		Else
			form.ShowDialog(Me)
		End If
	End Sub
	
	Private Sub AddDownloadTask(ByVal item As MultiThreadDownloadItem)
		' From another thread the call is marshalled to DownloadAddOneItem at index 0, which skips
		' the balloon tip and SetCurrentRow.
		If dgvTransfer.InvokeRequired Then
			dgvTransfer.Invoke(New DownloadAddOneItemHandler(AddressOf DownloadAddOneItem), New Object() {item, 0})
		ElseIf firstLoadForm Then
			' The balloon tip with the decoded file name is shown only when the window is
			' minimized or hidden.
			If Me.WindowState = FormWindowState.Minimized OrElse Not Me.Visible Then
				Dim fileName As String = HttpUtility.UrlDecode(item.ItemInfo.Name)
				If fileName.Length > 0 Then
					fileName &= ""
				End If
				SetMainBalloonTipText(fileName & "", 0)
			End If
			DownloadAddOneItem(item, 0)
			' New items are inserted at index 0, so row 0 is the one just added.
			dgvTransfer.SetCurrentRow(0)
		Else
			LoadDownloadData()
		End If
	End Sub
End Class
