Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    Friend WithEvents txtOutNum As System.Windows.Forms.TextBox
    Friend WithEvents contextMenuStripSearchType As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Private Function GetUIDataGridStatus(cell As tbDataGridViewStatusCell) As Status
        Return Nothing
    End Function

    Private Sub MenuStateChange(rows As DataGridViewSelectedRowCollection, b As Boolean)
    End Sub

    Private Sub Bangding()
    End Sub

    Private Sub DownloadAddOneItem(item As MultiThreadDownloadItem, index As Integer)
    End Sub

    Private Sub AddDownTask(url As String, a1 As String)
    End Sub

    Private Sub ExtLang()
    End Sub

    Private Sub FileDownWithNetDisk(netdisk As NetDiskSource, url As String, a2 As String)
    End Sub

    Private Function CheckFileName(fileName As String) As String
        Return Nothing
    End Function

    Private Sub lstDownloaded_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
    End Sub

    Private Sub lstDownloaded_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
    End Sub

    Private Sub lstDownloaded_MouseMove(sender As Object, e As MouseEventArgs)
    End Sub

    Private Sub _PackageReader_PackageReload(package As FileSharingPackageInfo, index As Integer, PackagesCount As Integer)
    End Sub

    Private Sub _PackageReader_PackageReloadCompleted()
    End Sub

    Private Sub OnTaskAdd(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnTaskUpdate(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnTaskDelete(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnDownloadItemCallBack(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnDownloadItemCompleted(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnDeleteItemCompleted(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnInstallStateChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnInstallFinished(sender As Object, e As EventArgs)
    End Sub

    Private Function GetMaxDownloadCount() As Integer
        Return Nothing
    End Function

    Private Sub ResetDeviceStatus()
        ToggleMainPanel(MainPanelType.Applications)
    End Sub

    Private Sub CloseGridView(name As String)
    End Sub

    Private Sub RemoveDeviceGridView(identifier As String)
    End Sub

    Private Sub ClearDeviceInfo(device As iPhoneDevice)
    End Sub

    Private Sub ShowFileSharing(b As Boolean)
    End Sub

    Private Sub ShowNoDevice()
    End Sub

    Private Sub InitGridView()
    End Sub

    Private Sub ShowForm(frm As Form)
    End Sub

    Private Sub ShowFileSharingPage(id As String)
    End Sub

    Private Sub LoadDeviceInfo(device As iPhoneDevice)
    End Sub

    Private Sub LoadPnlSoft()
    End Sub

    Private Sub RefreshSoftGrid(grid As tbDataGridViewEX)
    End Sub

    Private Function GetDeviceMode(device As Object) As String
        Return Nothing
    End Function

    Private Sub DeleteSoftware(rows As List(Of DataGridViewRow), isComplete As Boolean)
    End Sub

    Private Sub LoadDeviceSoftware(identifier As String)
    End Sub

    Private Sub UpdateDownloadEmptyTip()
    End Sub

    Private Function SecondToTime(seconds As Integer) As String
        Return Nothing
    End Function

    Private Sub UpdateStateChanged(state As InstallState, e As Object, item As Object)
    End Sub

    Private Function GetRealCodeUrl(url As String) As String
        Return Nothing
    End Function

End Class
