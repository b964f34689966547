Namespace Welmero.CoreFoundation
    Partial Public Class IniSetting
        Public Shared Function GetiTunesFolder() As String
            Return Nothing
        End Function
        Public Shared Function GetOpenPkgInstaller() As Boolean
            Return Nothing
        End Function
    End Class
End Namespace
