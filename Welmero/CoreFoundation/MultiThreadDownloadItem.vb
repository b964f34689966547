Namespace Welmero.CoreFoundation
    Public Class MultiThreadDownloadItem
        Public Property ItemInfo As MultiThreadDownloadItemInfo
    End Class
End Namespace
