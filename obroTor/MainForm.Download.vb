Imports System.IO
Imports Welmero.Components
Imports Welmero.CoreFoundation

''' <summary>
''' The download list: the manager's events, the list's cells and menu, and new tasks.
''' </summary>
Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    ''' <summary>
    ''' The download list is one grid, the one the start shows in pnlDownload; the code addresses it
    ''' under several names.
    ''' </summary>
    Private Sub PointDownloadGrid(grid As tbDataGridView)
        dgDownload = grid : dgvTransfer = grid : _SoftDataGridView = grid : tbDownloadOffline = grid
        dgvDownload = grid : dataGridView1 = grid : _dgvDownload = grid
        ' Its rows, and its columns under the names and with the cells, that the download code reads.
        grid.RowTemplate = New tbDataGridViewRow() With {.Height = grid.RowTemplate.Height}
        Dim nameColumn As DataGridViewColumn = grid.Columns(1)
        grid.Columns.Insert(1, New DataGridViewColumn(New tbDataGridViewImageCellEX()) With {.Name = "m_cImageStyle", .Width = nameColumn.Width, .DefaultCellStyle = nameColumn.DefaultCellStyle, .SortMode = nameColumn.SortMode, .ReadOnly = True})
        grid.Columns.Remove(nameColumn)
        grid.Columns(2).Name = "m_cStatus" : grid.Columns(2).CellTemplate = New tbDataGridViewStatusCell()
        grid.Columns(3).Name = "m_cButton"
        grid.Columns(4).Name = "dgdnlcol_action"
        grid.Columns(5).Name = "m_cDevice"
        UpdateDownloadEmptyTip()
    End Sub

#Region "Manager events"

    Private Sub OnTaskAdd(item As MultiThreadDownloadItem)
        AddDownloadTask(item)
        StartNetdiskTask(item)
    End Sub

    Private Sub OnTaskUpdate(item As MultiThreadDownloadItem)
        OnTaskSchedule(item)
        RepaintDownloadGrid()
    End Sub

    Private Sub OnTaskDelete(item As MultiThreadDownloadItem)
        UpdateDgDownloadItemAddOrRemove(item)
    End Sub

    Private Sub OnDownloadItemCallBack(sender As Object, e As MultiThreadDownloadEventArgs)
        _DownManage_BeginDownload(sender, e)
        RepaintDownloadGrid()
    End Sub

    Private Sub OnDownloadItemCompleted(sender As Object, e As MultiThreadDownloadCompletedEventArgs)
        _DownManage_CompletedDownload(sender, e)
        RepaintDownloadGrid()
    End Sub

    ''' <summary>The status cells change without their values, so the grid is drawn again.</summary>
    Private Sub RepaintDownloadGrid()
        If dgDownload IsNot Nothing AndAlso dgDownload.IsHandleCreated Then dgDownload.BeginInvoke(New MethodInvoker(AddressOf dgDownload.Invalidate))
    End Sub

#End Region

#Region "List"

    Private Sub DownloadAddOneItem(item As MultiThreadDownloadItem, index As Integer)
        UpdateDgDownloadItem(item, index)
    End Sub

    ''' <summary>Adds a download task for url; name, when given, is the file name.</summary>
    Private Sub AddDownTask(url As String, name As String)
        Dim info As MultiThreadDownloadItemInfo = CheckDownloadClass.ObroTorGetNewDownloadInfo(url, "", "")
        If info Is Nothing Then Return
        If Not String.IsNullOrEmpty(name) Then info.Name = name
        CheckDownloadClass.NewTask(True, _DownManage, info)
    End Sub

    ''' <summary>The name without the characters a file name cannot hold.</summary>
    Private Function CheckFileName(fileName As String) As String
        For Each c As Char In Path.GetInvalidFileNameChars()
            fileName = fileName.Replace(c, "_"c)
        Next
        Return fileName
    End Function

    ''' <summary>The empty list shows the big "new task" panel over it; a list with rows hides that panel.</summary>
    Private Sub UpdateDownloadEmptyTip()
        Dim empty As Boolean = dgDownload Is Nothing OrElse dgDownload.Rows.Count = 0
        For Each c As Control In New Control() {lblTiltle, lblSubhead, btnNewTaskCenter, txtSearchOut, btnSearchOut}
            c.Visible = empty
            If empty Then c.BringToFront()
        Next
    End Sub

    ''' <summary>Seconds as h:mm:ss, or m:ss below an hour.</summary>
    Private Function SecondToTime(seconds As Integer) As String
        Dim t As TimeSpan = TimeSpan.FromSeconds(Math.Max(0, seconds))
        If t.TotalHours >= 1 Then Return String.Format("{0}:{1:00}:{2:00}", CInt(Math.Floor(t.TotalHours)), t.Minutes, t.Seconds)
        Return String.Format("{0}:{1:00}", t.Minutes, t.Seconds)
    End Function

    Private Function GetUIDataGridStatus(cell As tbDataGridViewStatusCell) As Status
        Return CType(cell.tbStatus, Status)
    End Function

    ''' <summary>Stops the selected tasks that wait or download.</summary>
    Private Sub StopTasks(rows As DataGridViewSelectedRowCollection, hasCompleted As Boolean)
        For Each r As DataGridViewRow In rows
            Dim item As MultiThreadDownloadItem = TryCast(r.Tag, MultiThreadDownloadItem)
            If item IsNot Nothing AndAlso item.ItemInfo.Status <> TaskState.Completed Then _DownManage.Stop(item)
        Next
    End Sub

    Private Function GetMaxDownloadCount() As Integer
        Return IniSetting.GetMaxDownloadCount()
    End Function

    Private Sub menuItemDeleteTask_Click(sender As Object, e As EventArgs) Handles menuItemDeleteTask.Click
        Dim rows As New List(Of DataGridViewRow)
        For Each r As DataGridViewRow In dgvTransfer.SelectedRows
            rows.Add(r)
        Next
        DeleteDownloadRows(rows, True)
    End Sub

#End Region

#Region "Cells"

    Private Sub lstDownloaded_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 Then Return
        dgvTransfer.ClearSelection()
        dgvTransfer.Rows(e.RowIndex).Selected = True
        menuItemOpen_Click(sender, e)
    End Sub

    ''' <summary>The row's button starts, pauses or restarts its task; the status of a failed install links to its help.</summary>
    Private Sub lstDownloaded_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        Dim row As DataGridViewRow = dgvTransfer.Rows(e.RowIndex)
        Dim item As MultiThreadDownloadItem = TryCast(row.Tag, MultiThreadDownloadItem)
        Select Case dgvTransfer.Columns(e.ColumnIndex).Name
            Case "m_cButton"
                Dim cell As tbDataGridViewButtonCellEX = row.Cells("m_cButton")
                If Not cell.Enabled Then Return
                Select Case cell.tbButtonState
                    Case ButtonState.Start, ButtonState.ReStart
                        StartDownload(item)
                    Case ButtonState.Pause
                        _DownManage.Stop(item)
                    Case ButtonState.Install
                        UpdateStateChanged(InstallState.Installing, row, item)
                End Select
            Case "dgdnlcol_action"
                DeleteDownloadRows(New List(Of DataGridViewRow)({row}), True)
            Case "m_cStatus"
                Dim statusCell As tbDataGridViewStatusCell = row.Cells("m_cStatus")
                If GetUIDataGridStatus(statusCell) = Status.InstallFailed AndAlso statusCell.ToolTipText.Length > 0 Then
                    Common.OpenExplorer(WebUrl.InstallFailDescriptionUrl)
                End If
        End Select
    End Sub

    Private Sub lstDownloaded_MouseMove(sender As Object, e As MouseEventArgs)
        Dim hit As DataGridView.HitTestInfo = dgvTransfer.HitTest(e.X, e.Y)
        Dim onButton As Boolean = hit.RowIndex >= 0 AndAlso hit.ColumnIndex >= 0 AndAlso
            TypeOf dgvTransfer.Rows(hit.RowIndex).Cells(hit.ColumnIndex) Is tbDataGridViewButtonCellEX
        dgvTransfer.Cursor = If(onButton, Cursors.Hand, Cursors.Default)
    End Sub

#End Region

End Class
