Namespace Welmero.CoreFoundation
    Partial Public Class Setting
        Public Shared Property GetBackColor As String
    End Class
End Namespace
