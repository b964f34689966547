Namespace Welmero.CoreFoundation
    ''' <summary>An address split into its main part (before "?") and its query.</summary>
    Partial Public Class UrlArgs
        Public Sub New(url As String)
            Dim i As Integer = If(url, "").IndexOf("?"c)
            MainUrl = If(i >= 0, url.Substring(0, i), If(url, ""))
        End Sub
        Public Property MainUrl As String
        Public Sub New()
        End Sub
    End Class
End Namespace
