Public Class MessageForm
    Inherits Welmero.Components.tbBaseGuiForm
    Public Sub New(language As Welmero.CoreFoundation.LanguageInterface, type As MessageInfoType, message As String, a3 As Boolean)
    End Sub
    Public Property MessageInfoResult As MessageInfoResult
    Public Property IsDeleteFile As Boolean
    Public Property RedownloadEnable As Boolean
    Public Property messageResult As MessageInfoResult
    Public Sub New()
    End Sub
End Class
