Namespace Welmero.Components
    Partial Public Class tbWebBrowser
        Inherits tbWebBrowserEx
        Public Sub New()
        End Sub
    End Class
End Namespace
