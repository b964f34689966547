Namespace Welmero.CoreFoundation
    Partial Public Class MultiThreadDownload
        Public Sub NewTask(info As MultiThreadDownloadItemInfo, uuid As String, isUpdate As Boolean)
        End Sub
        Public Function IsWaitingOrDownloading(item As MultiThreadDownloadItem, b As Object) As Boolean
            Return Nothing
        End Function
        Public Sub Start(item As MultiThreadDownloadItem)
        End Sub
        Public Sub ForceCheckHistoryTask(item As MultiThreadDownloadItem)
        End Sub
        Public Sub Update115DownloadUrls(item As MultiThreadDownloadItem, urls As Object)
        End Sub
        Public Sub Delete(item As MultiThreadDownloadItem)
        End Sub
        Public Sub AppExist()
        End Sub
        Public Event TaskAdd As EventHandler
        Public Event TaskUpdate As EventHandler
        Public Event TaskDelete As EventHandler
        Public Event TaskExist(item As MultiThreadDownloadItem, ByRef re_download As Boolean)
        Public Event DownloadItemCallBack As EventHandler
        Public Event DownloadItemCompleted As EventHandler
        Public Property MaxDownloadCount As Integer
        Public Function GetItems(cls As ResourceClass, type As ResourceType, state As TaskState, source As TaskSource) As List(Of MultiThreadDownloadItem)
            Return Nothing
        End Function
        Public Property DownloadingList As List(Of MultiThreadDownloadItem)
        Public Property WaitingList As List(Of MultiThreadDownloadItem)
        Public Sub Remove(item As MultiThreadDownloadItem)
        End Sub
        Public Sub [Stop](item As MultiThreadDownloadItem)
        End Sub
        Public Sub New()
        End Sub
    End Class
End Namespace
