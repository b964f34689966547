Namespace Welmero.CoreFoundation
    Public Class DownloadFileExt
        Public Shared Property IPK As String
        Public Shared Property IPA As String
    End Class
End Namespace
