Namespace Welmero.CoreFoundation
    Partial Public Class IniSettingCommon
        Public Shared Function GetDownloadSoftFolder() As String
            Return Nothing
        End Function
    End Class
End Namespace
