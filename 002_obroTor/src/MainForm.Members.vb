Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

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

    Private Function CheckFileName(fileName As String) As String
        Return Nothing
    End Function

    Private Sub lstDownloaded_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
    End Sub

    Private Sub lstDownloaded_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
    End Sub

    Private Sub lstDownloaded_MouseMove(sender As Object, e As MouseEventArgs)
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

    Private Function GetMaxDownloadCount() As Integer
        Return Nothing
    End Function

    Private Sub ShowFileSharing(b As Boolean)
    End Sub

    Private Sub ShowForm(frm As Form)
    End Sub

    Private Sub UpdateDownloadEmptyTip()
    End Sub

    Private Function SecondToTime(seconds As Integer) As String
        Return Nothing
    End Function


End Class
