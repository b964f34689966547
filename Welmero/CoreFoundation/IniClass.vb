Namespace Welmero.CoreFoundation
    Partial Public Class IniClass
        Public Shared Function GetIniSectionKey(section As String, key As String, iniFile As String) As String
            Return Nothing
        End Function
    End Class
End Namespace
