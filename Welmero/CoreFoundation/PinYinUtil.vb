Namespace Welmero.CoreFoundation
    Partial Public Class PinYinUtil
        Public Shared Function ToPinYin(text As String, options As PinYinOptions) As String
            Return Nothing
        End Function
    End Class
End Namespace
