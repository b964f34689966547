Namespace Welmero.CoreFoundation
    Partial Public Class UrlArgs
        Public Sub New(url As String)
        End Sub
        Public Property MainUrl As String
        Public Sub New()
        End Sub
    End Class
End Namespace
