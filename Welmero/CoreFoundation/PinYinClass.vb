Namespace Welmero.CoreFoundation
    Partial Public Class PinYinClass
        Public Shared Function MakePinYin(text As String, options As PinYinOptions) As String
            Return Nothing
        End Function
    End Class
End Namespace
