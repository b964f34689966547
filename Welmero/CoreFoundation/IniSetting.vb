Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' The program's switches, kept in the ini file (section "Setting") by IniClass.
    ''' </summary>
    Partial Public Class IniSetting
        Friend Const Section As String = "Setting"

        Friend Shared Function GetBool(ByVal key As String, ByVal defaultValue As Boolean) As Boolean
            Dim value As String = IniClass.GetIniSectionKey(Section, key, Folder.ConfigIniFile)
            If value.Length = 0 Then Return defaultValue
            Return value = "1" OrElse String.Equals(value, "True", StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Shared Sub SetBool(ByVal key As String, ByVal value As Boolean)
            IniClass.SetIniSectionKey(Section, key, If(value, "1", "0"), Folder.ConfigIniFile)
        End Sub

        Public Shared Function GetiTunesFolder() As String
            Dim value As String = IniClass.GetIniSectionKey(Section, "iTunesFolder", Folder.ConfigIniFile)
            Return If(value.Length > 0, value, Folder.iTunesMobileApplications)
        End Function

        Public Shared Function GetOpenPkgInstaller() As Boolean
            Return GetBool("OpenPkgInstaller", False)
        End Function

        Public Shared Function GetSoundValue() As Boolean
            Return GetBool("Sound", True)
        End Function

        Public Shared Function GetFormValue() As Boolean
            Return GetBool("Form", True)
        End Function

        Public Shared Function GetAutoInstallValue() As Boolean
            Return GetBool("AutoInstall", False)
        End Function
    End Class
End Namespace
