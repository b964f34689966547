Namespace Welmero.CoreFoundation
    Partial Public Class Database
        Public Shared Function Get_InstallTask_PhoneIdentifier_ByFilePath(filePath As String) As List(Of String)
            Return Nothing
        End Function
        Public Shared Sub Delete_InstallTask(identifier As String, phoneIdentifier As String)
        End Sub
    End Class
End Namespace
