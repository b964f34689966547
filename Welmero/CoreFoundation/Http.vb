Namespace Welmero.CoreFoundation
    Partial Public Class Http
        Public Function DownLoadFile(url As String, file As String) As Boolean
            Return Nothing
        End Function
        Public Function GetDownloadFileSize(url As String) As Long
            Return Nothing
        End Function
        Public Sub New()
        End Sub
    End Class
End Namespace
