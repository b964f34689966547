Namespace Welmero.CoreFoundation
    Partial Public Class JSON
        Public Shared Function parse(a0 As String) As JsonObject
            Return Nothing
        End Function
    End Class
End Namespace
