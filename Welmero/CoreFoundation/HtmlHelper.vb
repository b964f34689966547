Namespace Welmero.CoreFoundation
    Partial Public Class HtmlHelper
        Public Shared Function UploadObroTorSoftInstall(a0 As Object) As Boolean
            Return Nothing
        End Function
        Public Shared Sub UploadBugLog(a0 As HtmlHelper.ErrorType, a1 As String, a2 As String)
        End Sub
        Public Shared Sub UploadObroTorSoftDownloadUrl(a0 As FileSharingPackageInfo, a1 As String)
        End Sub
        Public Enum ErrorType
            Value12
            Value15
        End Enum
        Public Enum UploadSoftStatus
            None
            DeleteFromServer
            NotExist
            CannotAnalyse
            InputCheckCode
            Analysed
            NeedVerifyCode
        End Enum
    End Class
End Namespace
