Namespace Welmero.CoreFoundation
    ''' <summary>Sort and search keys of a name (plainest form: see PinYinUtil).</summary>
    Partial Public Class PinYinClass
        Public Shared Function MakePinYin(text As String, options As PinYinOptions) As String
            Return PinYinUtil.ToPinYin(text, options)
        End Function
    End Class
End Namespace
