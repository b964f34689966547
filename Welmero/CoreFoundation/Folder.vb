Namespace Welmero.CoreFoundation
    Partial Public Class Folder
        Public Shared Property iTunesMobileApplications As String
        Public Shared Sub CheckFolder(Optional a0 As String = Nothing)
        End Sub
        Public Shared Property ConfigIniFile As String
        Public Shared Property TempFolder As String
        Public Shared Property CacheFolder As String
    End Class
End Namespace
