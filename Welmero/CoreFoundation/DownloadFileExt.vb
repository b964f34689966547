Namespace Welmero.CoreFoundation
    Partial Public Class DownloadFileExt
        Public Shared Property IPK As String
        Public Shared Property IPA As String
    End Class
End Namespace
