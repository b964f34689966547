Namespace Welmero.CoreFoundation
    Partial Public Class Config
        Public Shared Function BgColors(index As Integer) As Object
            Return Nothing
        End Function
    End Class
End Namespace
