Namespace Welmero.CoreFoundation
    ''' <summary>The parts of an address; MainUrl is the address without its query. A text that is no
    ''' absolute address throws.</summary>
    Partial Public Class UrlArgs
        Public Sub New(url As String)
            MainUrl = New Uri(url).GetLeftPart(UriPartial.Path)
        End Sub
        Public Property MainUrl As String
        Public Sub New()
        End Sub
    End Class
End Namespace
