Namespace Welmero.Components
    Partial Public Class DownloadNotifyForm
        Inherits tbBaseGuiForm
        Public Sub New(owner As System.Windows.Forms.Form, language As Welmero.CoreFoundation.LanguageInterface, name As String, size As String, icon As System.Drawing.Image)
        End Sub
        Public Sub refreshContent(name As String, size As String, icon As System.Drawing.Image)
        End Sub
        Public Sub New()
        End Sub
    End Class
End Namespace
