Namespace Welmero.CoreFoundation
    Partial Public Class WebUrl
        Public Shared Property AutoInstallInBBSUrl As String
        Public Shared Property InstallFailDescriptionUrl As String
    End Class
End Namespace
