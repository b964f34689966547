Namespace Welmero.CoreFoundation
    ''' <summary>The extensions of the packages a download can be installed from.</summary>
    Partial Public Class DownloadFileExt
        Public Shared Property IPK As String = ".ipk"
        Public Shared Property IPA As String = ".ipa"
    End Class
End Namespace
