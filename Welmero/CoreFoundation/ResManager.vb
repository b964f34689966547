Namespace Welmero.CoreFoundation
    Partial Public Class ResManager
        Public Shared Property Language As Object
    End Class
End Namespace
