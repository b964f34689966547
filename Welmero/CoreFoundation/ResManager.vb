Namespace Welmero.CoreFoundation
    Public Class ResManager
        Public Shared Property Language As Object
    End Class
End Namespace
