Namespace Welmero.CoreFoundation
    ''' <summary>The extensions of the packages a download can be installed from.</summary>
    Partial Public Class DownloadFileExt
        Public Shared ReadOnly Property IPK As String = ".ipk"
        Public Shared ReadOnly Property IPA As String = ".ipa"
    End Class
End Namespace
