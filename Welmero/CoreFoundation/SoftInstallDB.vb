Namespace Welmero.CoreFoundation
    Partial Public Class SoftInstallDB
        Public Function GetAllSoftInfo() As Object()
            Return Nothing
        End Function
        Public Sub UpdateUploadedSoftInfo(arr As Object())
        End Sub
        Public Sub SaveDataTable()
        End Sub
        Public Shared Function GetInstance() As SoftInstallDB
            Return Nothing
        End Function
    End Class
End Namespace
