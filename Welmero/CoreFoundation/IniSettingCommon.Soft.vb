Namespace Welmero.CoreFoundation
    Partial Public Class IniSettingCommon
        ''' <summary>The download folder: the "DownloadFolder" value of the ini file, else "Download" in the data folder.</summary>
        Public Shared Function GetDownloadSoftFolder() As String
            Dim dir As String = Nothing
            Try
                dir = IniClass.GetIniSectionKey("Setting", "DownloadFolder", Folder.ConfigIniFile)
            Catch ex As Exception
            End Try
            If String.IsNullOrEmpty(dir) Then dir = System.IO.Path.Combine(Database.DataFolder(), "Download")
            System.IO.Directory.CreateDirectory(dir)
            Return dir
        End Function
    End Class
End Namespace
