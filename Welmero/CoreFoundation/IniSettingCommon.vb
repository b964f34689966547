Namespace Welmero.CoreFoundation
    Partial Public Class IniSettingCommon
        Public Shared Function GetServer115Account() As KeyValuePair(Of String, String)
            Return Nothing
        End Function
        Public Shared Sub SetServer115Account(a0 As KeyValuePair(Of String, String))
        End Sub
        Public Shared Property GetISP As String
        Public Shared Sub SetISP(a0 As String)
        End Sub
        Public Shared Function GetUser115Account() As KeyValuePair(Of String, String)
            Return Nothing
        End Function
        Public Shared Sub RemoveServer115Account()
        End Sub
        ''' <summary>The download folder (section "Common", key "DownloadFolder"), by default the data folder's Download.</summary>
        Public Shared Function GetDownloadSoftFolder() As String
            Dim value As String = IniClass.GetIniSectionKey("Common", "DownloadFolder", Folder.ConfigIniFile)
            Return If(value.Length > 0, value, Folder.DownloadFolder)
        End Function
    End Class
End Namespace
