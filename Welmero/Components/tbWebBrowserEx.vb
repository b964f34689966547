Namespace Welmero.Components
    Public Delegate Sub NewWindow3EventHandler(sender As tbWebBrowserEx, ByRef ppDisp As Object, ByRef Cancel As Boolean, flags As UInteger, targetFrameName As String, postData As String)
    Partial Public Class tbWebBrowserEx
        Inherits System.Windows.Forms.WebBrowser
        Public Event NewWindow3 As NewWindow3EventHandler
    End Class
End Namespace
