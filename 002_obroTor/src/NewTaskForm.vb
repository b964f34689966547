Public Class NewTaskForm
    Inherits Welmero.Components.tbBaseGuiForm
    Public Sub New(language As Welmero.CoreFoundation.LanguageInterface, downManage As Welmero.CoreFoundation.MultiThreadDownload, a2 As Boolean, a3 As Boolean, isStartUp As Boolean, url As String, fileName As String, md5 As String)
    End Sub
    Public Sub New()
    End Sub
End Class
