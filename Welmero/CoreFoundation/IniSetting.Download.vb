Namespace Welmero.CoreFoundation
    Partial Public Class IniSetting
        ''' <summary>
        ''' Downloads that run at once, as the settings dialog stores them (section "Setting", key
        ''' "DownloadTaskCount"); 3 when the value is missing or not a positive number.
        ''' </summary>
        Public Shared Function GetMaxDownloadCount() As Integer
            Dim count As Integer
            If Integer.TryParse(IniClass.GetIniSectionKey(Section, "DownloadTaskCount", Folder.ConfigIniFile), count) AndAlso count > 0 Then Return count
            Return 3
        End Function
    End Class
End Namespace
