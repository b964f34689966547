Namespace Welmero.CoreFoundation
    Partial Public Class MultiThreadDownloadItem
        Public Property ItemInfo As MultiThreadDownloadItemInfo
    End Class
End Namespace
