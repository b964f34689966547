Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' Values shared with the core module (download folder, net-disk accounts), kept in the section
    ''' "Common" of Folder.ConfigIniFile.
    ''' </summary>
    Partial Public Class IniSettingCommon
        Private Const CommonSection As String = "Common"

        Private Shared Function GetValue(key As String) As String
            Return IniClass.GetIniSectionKey(CommonSection, key, Folder.ConfigIniFile)
        End Function

        Private Shared Sub SetValue(key As String, value As String)
            IniClass.SetIniSectionKey(CommonSection, key, value, Folder.ConfigIniFile)
        End Sub

        ''' <summary>The folder new downloads are saved in; until one is set, "Download" beside the ini file.</summary>
        Public Shared Function GetDownloadSoftFolder() As String
            Dim folderPath As String = GetValue("DownloadFolder")
            If folderPath.Length = 0 AndAlso Not String.IsNullOrEmpty(Folder.ConfigIniFile) Then
                folderPath = IO.Path.Combine(IO.Path.GetDirectoryName(Folder.ConfigIniFile), "Download")
            End If
            Return folderPath
        End Function
        Public Shared Sub SetDownloadSoftFolder(value As String)
            SetValue("DownloadFolder", value)
        End Sub

        ''' <summary>The user's 115 account: Key is the account name, Value the password.</summary>
        Public Shared Function GetUser115Account() As KeyValuePair(Of String, String)
            Return New KeyValuePair(Of String, String)(GetValue("User115Account"), GetValue("User115Password"))
        End Function
        Public Shared Sub SetUser115Account(account As KeyValuePair(Of String, String))
            SetValue("User115Account", account.Key)
            SetValue("User115Password", account.Value)
        End Sub

        ''' <summary>The user's DBank account: Key is the account name, Value the password.</summary>
        Public Shared Function GetDBankAccount() As KeyValuePair(Of String, String)
            Return New KeyValuePair(Of String, String)(GetValue("DBankAccount"), GetValue("DBankPassword"))
        End Function
        Public Shared Sub SetDBankAccount(account As KeyValuePair(Of String, String))
            SetValue("DBankAccount", account.Key)
            SetValue("DBankPassword", account.Value)
        End Sub
    End Class
End Namespace
