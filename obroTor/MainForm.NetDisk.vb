Imports System.Web
Imports Welmero.Components
Imports Welmero.CoreFoundation

Partial Public Class MainForm
    Inherits tbBaseGuiForm

    ''' <summary>
    ''' A new task whose address is a net-disk share link (115, Xunlei, Dbank) is resolved by the core
    ''' module before it downloads: one at a time, the others wait in download115Url_TaskQueue.
    ''' Returns False for any other address (the caller starts it as usual).
    ''' </summary>
    Private Function StartNetdiskTask(ByVal item As MultiThreadDownloadItem) As Boolean
        If Utility.CheckUrlIsNetDisk(item.ItemInfo.Url) = NetDiskSource.Other Then Return False
        If isAnalyzing115Url Then
            If Not download115Url_TaskQueue.Contains(item) Then download115Url_TaskQueue.Enqueue(item)
        Else
            DownloadCheckNetdisk(item)
        End If
        Return True
    End Function

    ''' <summary>A net-disk link from the command line becomes a task like one from the new-task dialog.</summary>
    Private Sub FileDownWithNetDisk(ByVal netdisk As NetDiskSource, ByVal url As String, ByVal a2 As String)
        CheckDownloadClass.NewTask(True, _DownManage, CheckDownloadClass.ObroTorGetNewDownloadInfo(url, "", url))
    End Sub

    ''' <summary>The address a download is reported under: decoded, without its query (a mirror's ticket).</summary>
    Private Function GetRealCodeUrl(ByVal url As String) As String
        Return New UrlArgs(HttpUtility.UrlDecode(url)).MainUrl
    End Function
End Class
