Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' Plainest form: there is no pinyin table here, so the text stands for its own pinyin. With
    ''' FirstLetterOnly the first letter of each word is kept.
    ''' </summary>
    Partial Public Class PinYinUtil
        Public Shared Function ToPinYin(text As String, options As PinYinOptions) As String
            If text Is Nothing Then Return ""
            If options <> PinYinOptions.FirstLetterOnly Then Return text
            Dim sb As New System.Text.StringBuilder()
            For Each word As String In text.Split({" "c, "-"c, "_"c, "."c}, StringSplitOptions.RemoveEmptyEntries)
                sb.Append(word(0))
            Next
            Return sb.ToString()
        End Function
    End Class
End Namespace
