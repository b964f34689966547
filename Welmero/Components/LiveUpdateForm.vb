Namespace Welmero.Components
    Partial Public Class LiveUpdateForm
        Inherits tbBaseGuiForm
        Public Sub New(exePath As String, version As String, liveUpdatePath As String, frameFolder As String, upFolder As String, language As Welmero.CoreFoundation.LanguageInterface)
        End Sub
        Public Sub New()
        End Sub
    End Class
End Namespace
