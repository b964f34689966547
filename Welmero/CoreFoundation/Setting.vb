Namespace Welmero.CoreFoundation
    Public Class Setting
        Public Shared Property GetBackColor As String
    End Class
End Namespace
