Namespace Welmero.CoreFoundation
    Partial Public Class DownloadFileExt
        Public Shared Property IPK As String = ".ipk"
        Public Shared Property IPA As String = ".ipa"
    End Class
End Namespace
