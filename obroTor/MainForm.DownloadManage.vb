' Shows download tasks in a grid on the main form and keeps its rows in step with the download
' manager. LoadDownloadData fills the grid once from the manager's tasks, and
' UpdateDGDownloadState moves onto the UI thread and builds each row through UpdateDgDownloadItem,
' which stores the task object in the row's Tag. OnTaskSchedule and
' UpdateDgDownloadItemAddOrRemove later find rows by comparing that Tag's TaskID, so every grid
' row must carry a task in its Tag. OnTaskExist asks the user what to do when a task is already
' listed.
Imports Welmero.Components
Imports Welmero.CoreFoundation

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    ''' <summary>
    ''' Set on the first call to LoadDownloadData so that later calls return at once instead of
    ''' adding the same rows again.
    ''' </summary>
    Dim m_isDownloadDataLoaded As Boolean
    Private dgDownload As tbDataGridView

    Public Sub LoadDownloadData()
        Dim list As List(Of MultiThreadDownloadItem)
        If m_isDownloadDataLoaded Then
            Exit Sub
        End If
        ' The flag is set before the queries run, so a second call returns early even if the first
        ' one fails part-way through.
        m_isDownloadDataLoaded = True

        ' Each query's rows are appended at the bottom, so the grid lists downloading tasks first,
        ' then failed ones, then completed ones.
        list = _DownManage.GetItems(ResourceClass.XAP, ResourceType.Any, TaskState.Downloading, TaskSource.Search)
        Me.UpdateDGDownloadState(list, False)
        list = _DownManage.GetItems(ResourceClass.XAP, ResourceType.Any, TaskState.Fail, TaskSource.Search)
        Me.UpdateDGDownloadState(list, False)
        list = _DownManage.GetItems(ResourceClass.XAP, ResourceType.Any, TaskState.Completed, TaskSource.Search)
        Me.UpdateDGDownloadState(list, False)
        firstLoadForm = True

    End Sub

    Private Sub UpdateDGDownloadState(ByRef items As System.Collections.Generic.List(Of Welmero.CoreFoundation.MultiThreadDownloadItem), Optional ByVal atTop As Boolean = False)

        Try
            ' When called from a worker thread, the method re-runs itself on the UI thread with
            ' the same arguments and returns, so the grid is only changed on that thread.
            If Me.InvokeRequired Then
                Me.Invoke(New DownloadAddHandler(AddressOf UpdateDGDownloadState), items, atTop)
                Exit Sub
            End If

            dgDownload.SuspendLayout()
            Dim index As Integer = 0
            Dim item As Welmero.CoreFoundation.MultiThreadDownloadItem
            For Each item In items
                ' When atTop is True, items are inserted at rows 0, 1, 2… in list order at the top.
                ' Otherwise they are appended at the bottom.
                If atTop Then
                    UpdateDgDownloadItem(item, index)
                    index += 1
                Else
                    UpdateDgDownloadItem(item)
                End If

                ' Pending window messages are handled after each row so the form stays responsive
                ' while a long list is added; other handlers can also run in the middle of the
                ' loop.
                Application.DoEvents()

            Next
            dgDownload.ResumeLayout()
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Builds one grid row from a task. The task state picks the status and the size text, the row
    ''' is inserted at index or appended when index is -1, and then the status cell, the action
    ''' button and the Tag are set.
    ''' </summary>
    Private Sub UpdateDgDownloadItem(ByVal downloadItem As MultiThreadDownloadItem, Optional ByVal index As Integer = -1)

        Dim Item As MultiThreadDownloadItemInfo = downloadItem.ItemInfo
        Dim m_iconImage As Image = My.Resources.software_default

        Dim m_progress As Integer
        Dim m_speed As String
        Dim m_status As Status

        Dim rowindex As Integer = -1

        ' These defaults stay in place for any task state that the Select Case below does not
        ' match.
        Dim btn_state As ButtonState = ButtonState.Start
        m_status = Status.Pause

        m_speed = ""

        Select Case Item.Status

            Case TaskState.Waiting
                btn_state = ButtonState.Pause

                m_status = Status.DownloadWaiting

                m_speed = IIf(Item.ReceiveSize <= 0, "", Utility.FormatFileSize(Item.ReceiveSize)) &
                    "" &
                    IIf(Item.ResourceSize <= 0, "", Utility.FormatFileSize(Item.ResourceSize))

            Case TaskState.Completed
                btn_state = ButtonState.Install

                m_status = Status.Complete
                m_speed = IIf(Item.ResourceSize <= 0, "", Utility.FormatFileSize(Item.ResourceSize))

            Case TaskState.Downloading
                m_status = Status.Download

                ' A size of zero or less adds an empty string. For example, a task with nothing
                ' received yet but a known total gives ", " followed by the formatted total.
                m_speed = IIf(Item.ReceiveSize <= 0, "", Utility.FormatFileSize(Item.ReceiveSize)) &
                   ", " &
                    IIf(Item.ResourceSize <= 0, "", Utility.FormatFileSize(Item.ResourceSize))

            Case TaskState.Fail
                m_status = Status.Fail

                m_speed = IIf(Item.ReceiveSize <= 0, "", Utility.FormatFileSize(Item.ReceiveSize)) &
                    "" &
                    IIf(Item.ResourceSize <= 0, "", Utility.FormatFileSize(Item.ResourceSize))

        End Select

        ' -1 means the row shows no progress value.
        m_progress = -1

        If index > -1 Then

            ' Inserted rows show progress whenever the total size is known, even at 100.
            If Item.ResourceSize > 0 Then
                m_progress = Item.Progress
            End If

            ' When the size text starts with "na ", every "na " in it is removed before it is
            ' joined to the name.
            dgDownload.Rows.Insert(index, m_iconImage, Item.Name & "  " & _
                                   IIf(m_speed.StartsWith("na "), m_speed.Replace("na ", ""), m_speed), _
                                   "", "", "", "")

            rowindex = index

            Try
                ' The grid scrolls back to the top only for an insert at row 0 whose row is
                ' visible. Any failure here is logged and the row is still set up.
                If rowindex = 0 Then
                    If dgDownload.Rows.Count > 0 AndAlso dgDownload.Rows(0).Visible Then
                        dgDownload.FirstDisplayedScrollingRowIndex = 0
                    End If
                End If
            Catch ex As Exception
                Welmero.CoreFoundation.Common.LogException(ex.ToString)
            End Try

        Else

            ' Appended rows show progress only when the total size is known and progress is not
            ' 100. For example, a finished task at 100 gets -1.
            If Item.Progress <> 100 AndAlso Item.ResourceSize > 0 Then
                m_progress = Item.Progress
            End If

            rowindex = dgDownload.Rows.Add(m_iconImage, Item.Name & "  " & _
                IIf(m_speed.StartsWith("na "), m_speed.Replace("na ", ""), m_speed),
                                             "", "", "", "")

        End If

        ' A count of 1 means this row is the only one in the grid, so the empty-list tip is
        ' refreshed.
        If dgDownload.Rows.Count = 1 Then
            UpdateDownloadEmptyTip()
        End If

        Dim row_status As String = ""
        Dim FileTypeText As String = ""

        If m_status = Status.Complete Then

            FileTypeText = LCase(System.IO.Path.GetExtension(downloadItem.ItemInfo.FilePath))
            If FileTypeText <> ".zip" Then
                If FileTypeText <> "" Then
                    row_status = ""
                End If
            End If

        End If

        SetDownloadRowStatus(dgDownload.Rows(rowindex), m_status, m_progress, "", "", row_status)

        ' The action cell is found by column name and must be this button cell type, or DirectCast
        ' throws.
        Dim btn = DirectCast(dgDownload.Rows(rowindex).Cells("dgdnlcol_action"), tbDataGridViewButtonCellEX)
        btn.tbButtonState = ButtonState.Delete
        ' The Tag links the row to its task. The schedule and remove handlers depend on it to
        ' match rows by TaskID.
        dgDownload.Rows(rowindex).Tag = downloadItem

    End Sub


    ''' <summary>
    ''' Refreshes the row of a task whose scheduling changed, after moving onto the grid's UI
    ''' thread. The first row with a matching TaskID takes its state from the manager's lists:
    ''' downloading or waiting with the current progress, otherwise paused with progress -1.
    ''' </summary>
    Private Sub OnTaskSchedule(ByVal task As MultiThreadDownloadItem)

        If dgDownload.InvokeRequired Then
            dgDownload.Invoke(New TaskChangedHandler(AddressOf OnTaskSchedule), task)
            Exit Sub
        End If

        Try
            For Each row As DataGridViewRow In dgDownload.Rows

                Dim item = DirectCast(row.Tag, MultiThreadDownloadItem)
                If item.ItemInfo.TaskID = task.ItemInfo.TaskID Then

                    Dim ico As Image = My.Resources.Pause
                    Dim m_status As Status = Status.Pause
                    Dim m_percent = False

                    ' Membership is checked with the task object passed in, but the progress is
                    ' read from the task stored in the row.
                    If _DownManage.DownloadingList.Contains(task) Then
                        ico = My.Resources.Download
                        m_status = Status.Download

                        SetDownloadRowStatus(row, m_status, item.ItemInfo.Progress, "", "", "")


                    ElseIf _DownManage.WaitingList.Contains(task) Then
                        ico = My.Resources.Waiting
                        m_status = Status.DownloadWaiting

                        SetDownloadRowStatus(row, m_status, item.ItemInfo.Progress, "", "", "")

                    Else
                        SetDownloadRowStatus(row, m_status, -1, "", "", "")
                    End If
                    Exit Sub
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first row whose task has the same TaskID and refreshes the empty tip once the
    ''' grid has no rows left.
    ''' </summary>
    Private Sub UpdateDgDownloadItemAddOrRemove(ByVal task As MultiThreadDownloadItem)

        If dgDownload.InvokeRequired Then
            dgDownload.Invoke(New TaskChangedHandler(AddressOf UpdateDgDownloadItemAddOrRemove), task)
            Exit Sub
        End If

        Try

            For Each row As DataGridViewRow In dgDownload.Rows
                Dim item = DirectCast(row.Tag, MultiThreadDownloadItem)
                If item.ItemInfo.TaskID = task.ItemInfo.TaskID Then
                    dgDownload.Rows.Remove(row)
                    ' The loop stops right after Remove, so the row collection is not enumerated
                    ' further once it has changed.
                    Exit For
                End If
            Next

            If dgDownload.Rows.Count = 0 Then
                UpdateDownloadEmptyTip()
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Shows a modal prompt for a task that is already listed and reports the choice through
    ''' re_download. Yes sets it to True, No removes the task from the manager, and any other result
    ''' leaves it unchanged.
    ''' </summary>
    Public Sub OnTaskExist(ByVal item As MultiThreadDownloadItem, ByRef re_download As Boolean)

        Dim m_msgText As String
        Dim m_msgForm As MessageForm

        m_msgText = item.ItemInfo.Name & " has existed in the download list."
        m_msgForm = New MessageForm(Language, MessageInfoType.TaskExist, m_msgText, False)

        ' A completed task cannot be offered for download again.
        If item.ItemInfo.Status = TaskState.Completed Then
            m_msgForm.RedownloadEnable = False
        End If

        ' A minimized or hidden form gets a centered prompt. A visible form gets the prompt at a
        ' fixed offset of 115 by 194 from its top-left corner.
        If Me.WindowState = FormWindowState.Minimized Then
            m_msgForm.StartPosition = FormStartPosition.CenterScreen
        ElseIf Me.Visible Then
            m_msgForm.StartPosition = FormStartPosition.Manual
            m_msgForm.Location = New Point(Me.Location.X + 115, Me.Location.Y + 194)
        Else
            m_msgForm.StartPosition = FormStartPosition.CenterScreen
        End If

        m_msgForm.TopMost = True
        m_msgForm.ShowDialog()

        If m_msgForm.MessageInfoResult = MessageInfoResult.Yes Then
            re_download = True
        ElseIf m_msgForm.MessageInfoResult = MessageInfoResult.No Then
            _DownManage.Remove(item)
        End If
    End Sub
End Class
