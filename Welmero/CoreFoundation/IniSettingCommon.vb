Namespace Welmero.CoreFoundation
    Partial Public Class IniSettingCommon
        ''' <summary>The download folder (section "Common", key "DownloadFolder"), by default the data folder's Download.</summary>
        Public Shared Function GetDownloadSoftFolder() As String
            Dim value As String = IniClass.GetIniSectionKey("Common", "DownloadFolder", Folder.ConfigIniFile)
            Return If(value.Length > 0, value, Folder.DownloadFolder)
        End Function
    End Class
End Namespace
