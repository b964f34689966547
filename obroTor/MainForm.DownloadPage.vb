' Manages the offline download list and the device-targeted download page: it clears finished
' rows, picks which connected device receives downloads, opens a web search whose page level
' depends on the kinds of device connected, and restarts paused or failed downloads. The chosen
' device is kept in m_downloadDevice, and its install helper is passed to m_sftDLGridView. In
' StartDownload, net-disk links go through PendingDownloadQueue. Each call hands at most one
' queued item to DownloadCheckNetdisk, and none while blLockCallBack is True.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.Web

Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

#End Region

Partial Public Class MainForm
    Inherits tbBaseGuiForm

#Region "设备管理器"

#End Region

#Region "离线下载"

    ''' <summary>
    ''' Grid of offline downloads. The code here reads each row's Tag as its
    ''' MultiThreadDownloadItem, cell 1 as the image-style cell and cell 2 as the status cell.
    ''' </summary>
    Dim tbDownloadOffline As tbDataGridView

    ''' <summary>
    ''' Task IDs that StartDownload ignores: if an item's TaskID is in this list, it is neither
    ''' queued nor started.
    ''' </summary>
    Dim lstAutoStartDown As New List(Of Long)
    ''' <summary>
    ''' FIFO of net-disk items waiting their turn. StartDownload enqueues an item at most once and
    ''' dequeues at most one per call.
    ''' </summary>
    Dim PendingDownloadQueue As New Queue(Of MultiThreadDownloadItem)

    ''' <summary>
    ''' While True, StartDownload still enqueues items but does not dequeue or dispatch any.
    ''' </summary>
    Dim blLockCallBack As Boolean
#End Region

    ''' <summary>
    ''' The confirmation dialog appears only when the grid has rows; cancelling it leaves everything
    ''' untouched.
    ''' </summary>
    Private Sub lblClearDownloaded_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClearDownloaded.Click

        If tbDownloadOffline.Rows.Count > 0 Then

            Dim alertMessage As String = Language.StringByID(StringId.StrMsgClearDownloadInfo)

            Dim msgForm As New MessageForm(Language, MessageInfoType.OKCancel, alertMessage, False)

            msgForm.ShowDialog(Me)

            If msgForm.MessageInfoResult <> MessageInfoResult.OK Then Exit Sub

        End If

        ' The rows are copied first so the loop walks a fixed snapshot rather than the grid's live
        ' collection.
        Dim tmpRows As New List(Of DataGridViewRow)

        For Each row As DataGridViewRow In tbDownloadOffline.Rows
            tmpRows.Add(row)
        Next

        lblClearDownloaded.Enabled = False
        txtOutNum.Text = Language.StringByID(StringId.StrAlreadyAdd)

        For Each row As DataGridViewRow In tmpRows

            Dim imageCell As tbDataGridViewImageCellEX = DirectCast(row.Cells(1), tbDataGridViewImageCellEX)
            Dim cellStatus As tbDataGridViewStatusCell = DirectCast(row.Cells(2), tbDataGridViewStatusCell)

            ' A row qualifies only when its image cell shows Complete and its status is Complete
            ' or InstallSucceed, or the UI status reads InstallFailed or InstallNormal.
            If imageCell.tbImageStyle = Status.Complete Then

                If cellStatus.tbStatus = Status.Complete OrElse GetUIDataGridStatus(cellStatus) = Status.InstallFailed _
                   OrElse cellStatus.tbStatus = Status.InstallSucceed OrElse GetUIDataGridStatus(cellStatus) = Status.InstallNormal Then
                    Dim item As MultiThreadDownloadItem = DirectCast(row.Tag, MultiThreadDownloadItem)
                    _DownManage.ForceCheckHistoryTask(item)
                End If

            End If

        Next

        txtOutNum.Text = Language.StringByID(StringId.StrAlreadyAdd)

        lblClearDownloaded.Enabled = True

    End Sub

#Region "九宫格下载"

    Private tbSelectDeviceDownload As iPhoneDevice

    ' 右键菜单
    Private Sub BuildMenuSelectDevice(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectDeviceDownload.Click

        ' Layout is suspended while the items are rebuilt, and resumed before the menu is shown.
        menuSyncToDevice.SuspendLayout()

        menuSyncToDevice.Items.Clear()

        If _deviceManager.ConnectedDevices.Count > 0 Then

            ' With exactly one device connected and a download device already chosen, no items are
            ' added, so the menu opens empty.
            If _deviceManager.ConnectedDevices.Count > 1 OrElse m_downloadDevice Is Nothing Then

                For Each device As iPhoneDevice In _deviceManager.ConnectedDevices

                    ' Devices with an empty Identifier are never offered, which keeps the later
                    ' _dicInstallHelper lookup by identifier off empty keys.
                    If Len(device.Identifier) = 0 Then Continue For

                    Dim its As New ToolStripMenuItem(device.DeviceName, GetDeviceIcon(device), New EventHandler(AddressOf ChangeDownloadDevice))

                    its.Tag = device

                    menuSyncToDevice.Items.AddRange(New ToolStripItem() {its})

                Next

            End If

        Else

            ' This placeholder item has no click handler, so choosing it does nothing.
            Dim its As New ToolStripMenuItem(Language.StringByID(StringId.StrNoDeviceDetect))
            menuSyncToDevice.Items.Add(its)

        End If

        menuSyncToDevice.ResumeLayout()

        ' The menu opens just below the button's lower-left corner.
        menuSyncToDevice.Show(btnSelectDeviceDownload, New Point(0, btnSelectDeviceDownload.Height))

    End Sub

    ''' <summary>
    ''' A ProductType starting with "iPad" gets the iPad icon; every other device gets the iPhone
    ''' icon. Either one then goes through GuiHelper.GetMouseStateImage.
    ''' </summary>
    Public Function GetDeviceIcon(ByVal device As iPhoneDevice) As Image

        Dim imgReturn As Image = Nothing

        If device.ProductType.StartsWith("iPad") Then

            imgReturn = My.Resources.iPad_New

        Else

            imgReturn = My.Resources.iPhone_New

        End If

        imgReturn = GuiHelper.GetMouseStateImage(imgReturn, 0, 2)

        Return imgReturn

    End Function

    ''' <summary>
    ''' Runs when a menu item built in BuildMenuSelectDevice is clicked; its Tag holds the device.
    ''' </summary>
    Private Sub ChangeDownloadDevice(ByVal sender As Object, ByVal e As EventArgs)
        Dim its As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        Dim device As iPhoneDevice = CType(its.Tag, iPhoneDevice)

        btnSelectDeviceDownload.Text = GetDeviceShortName(device.DeviceName, btnSelectDeviceDownload.Font)

        btnSelectDeviceDownload.tbIconImage = its.Image

        m_downloadDevice = device
        ' The install helper is looked up by the device's identifier, so the grid view installs to
        ' the newly chosen device.
        If m_sftDLGridView IsNot Nothing Then m_sftDLGridView.SetInstallHelper(_dicInstallHelper(device.Identifier))

        ' The "more" arrow shows only when several devices are connected. With none connected, the
        ' flag is left as it was.
        If _deviceManager.ConnectedDevices.Count = 1 Then

            btnSelectDeviceDownload.tbIconMore = False

        ElseIf _deviceManager.ConnectedDevices.Count > 1 Then

            btnSelectDeviceDownload.tbIconMore = True

        End If
    End Sub

#End Region


    Private Sub tbSearchOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbSearchOut.KeyDown

        Dim str As String

        If e.KeyCode = Keys.Enter Then

            str = tbSearchOut.Text.Trim

            SearchByString(str)

        End If

    End Sub


    ''' <summary>
    ''' Text that is empty after trimming opens nothing. Otherwise the text is URL-encoded into the
    ''' query, e.g. "abc def" becomes q=abc+def, and the page level comes from GetDownLevel.
    ''' </summary>
    Private Sub SearchByString(ByVal str As String)

        If str.Length > 0 Then

            Dim downLevel As Integer = GetDownLevel()

            Dim uri As String = String.Format("http://pages.appsearch.example/pages/{0}/index?q={1}", downLevel.ToString, HttpUtility.UrlEncode(str))

            Welmero.CoreFoundation.Common.OpenExplorer(uri)

        End If

    End Sub

    Private Sub txtSearchOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchOut.KeyDown

        Dim strSearchKeyWord As String

        Select Case e.KeyCode

            Case Keys.Enter

                strSearchKeyWord = txtSearchOut.Text.Trim

                SearchByString(strSearchKeyWord)

        End Select

    End Sub

    Private Sub btnSearchOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearchOut.Click

        Dim strSearchKeyWord As String = txtSearchOut.Text.Trim

        SearchByString(strSearchKeyWord)

    End Sub


    ''' <summary>
    ''' Returns 1 when every connected device is not an iPad and 2 when all are iPads. It returns 0
    ''' for a mix, e.g. one iPhone plus one iPad gives 0, and also when no device is connected.
    ''' </summary>
    Private Function GetDownLevel() As Integer
        Dim downLevel As Integer = 0

        If _deviceManager.ConnectedDevices.Count = 1 Then

            Dim device As iPhoneDevice = _deviceManager.ConnectedDevices(0)

            If device.ProductType.StartsWith("iPad") Then
                downLevel = 2
            Else
                downLevel = 1
            End If

        ElseIf _deviceManager.ConnectedDevices.Count > 1 Then

            Dim bIsIPhone As Boolean = False

            Dim bIsIPad As Boolean = False

            For Each device As iPhoneDevice In _deviceManager.ConnectedDevices

                If device.ProductType.StartsWith("iPad") Then
                    bIsIPad = True
                Else
                    bIsIPhone = True
                End If

            Next

            If bIsIPhone AndAlso bIsIPad Then
                downLevel = 0
            ElseIf bIsIPhone Then
                downLevel = 1 '// 没有ipad, 都是手机时 下载手机
            Else
                downLevel = 2
            End If

        End If

        Return downLevel

    End Function


    ''' <summary>
    ''' Only selected rows whose image cell shows Pause or Fail are restarted; rows in any other
    ''' state are skipped.
    ''' </summary>
    Private Sub menuItemRedownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuItemRedownload.Click
        '停止的也是等待下载
        For Each row As DataGridViewRow In tbDownloadOffline.SelectedRows

            Dim ic As tbDataGridViewImageCellEX = DirectCast(row.Cells(1), tbDataGridViewImageCellEX)

            If ic.tbImageStyle = Status.Pause OrElse ic.tbImageStyle = Status.Fail Then
                StartDownload(CType(row.Tag, MultiThreadDownloadItem))
            End If
        Next

    End Sub

    Private Sub StartDownload(ByVal item As MultiThreadDownloadItem)

        Try
            Dim isDownloading As Boolean = False
            If item Is Nothing Then Exit Sub

            ' An item that is already waiting or downloading is left alone, so repeated clicks do
            ' not start it twice.
            If _DownManage.IsWaitingOrDownloading(item, isDownloading) Then Exit Sub

            Dim source As NetDiskSource = Utility.CheckUrlIsNetDisk(item.ItemInfo.SourceUrl)

            ' Direct links, and links of no net disk, start at once and never enter the pending queue.
            If source = NetDiskSource.Direct OrElse source = NetDiskSource.Other Then
                _DownManage.Start(item)
                Exit Sub
            End If

            If lstAutoStartDown.Contains(item.ItemInfo.TaskID) Then Exit Sub

            ' The Contains check prevents duplicate queue entries. The row is marked
            ' DownloadWaiting and keeps its current progress.
            If Not PendingDownloadQueue.Contains(item) Then
                PendingDownloadQueue.Enqueue(item)

                Dim row As DataGridViewRow = GetDownloadRowByFilePath(item.ItemInfo.FilePath)
                SetDownloadRowStatus(row, Status.DownloadWaiting, item.ItemInfo.Progress, "", "", "")
            End If

            ' An empty queue is also checked here, although the branch above normally leaves at
            ' least one entry.
            If blLockCallBack OrElse PendingDownloadQueue.Count <= 0 Then Exit Sub

            ' The head of the queue is dispatched, which can be an earlier item rather than the
            ' one passed in. Given A then B, a call for B sends A and leaves B waiting.
            Dim nextItem As MultiThreadDownloadItem = PendingDownloadQueue.Dequeue()

            DownloadCheckNetdisk(nextItem)

        Catch ex As Exception

        End Try

    End Sub

End Class
