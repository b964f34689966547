Namespace Welmero.CoreFoundation
    Partial Public Class HtmlHelper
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
            NeedVerifyCode = InputCheckCode
        End Enum
    End Class
End Namespace
