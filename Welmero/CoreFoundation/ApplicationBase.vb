Namespace Welmero.CoreFoundation
    Partial Public Class ApplicationBase
        Public Shared Property Directory As String
    End Class
End Namespace
