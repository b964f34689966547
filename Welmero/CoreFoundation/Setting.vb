Namespace Welmero.CoreFoundation
    ''' <summary>The program's look, kept in the ini file (section "Setting").</summary>
    Partial Public Class Setting
        Public Shared Function GetBackColor() As String
            Return IniClass.GetIniSectionKey("Setting", "BackColor", Folder.ConfigIniFile)
        End Function
    End Class
End Namespace
