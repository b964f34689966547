Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' Values shared with the core module that the settings dialog edits (download folder,
    ''' net-disk accounts), kept in the section "Common" of Folder.ConfigIniFile (the 115 account in
    ''' the section of the other 115 values).
    ''' </summary>
    Partial Public Class IniSettingCommon
        Private Const CommonSection As String = "Common"

        Public Shared Sub SetDownloadSoftFolder(value As String)
            IniClass.SetIniSectionKey(CommonSection, "DownloadFolder", value, Folder.ConfigIniFile)
        End Sub

        ''' <summary>The user's 115 account, read by GetUser115Account: Key is the account name, Value the password.</summary>
        Public Shared Sub SetUser115Account(account As KeyValuePair(Of String, String))
            IniClass.SetIniSectionKey(Section115, "Account", If(account.Key, ""), Folder.ConfigIniFile)
            IniClass.SetIniSectionKey(Section115, "Password", If(account.Value, ""), Folder.ConfigIniFile)
        End Sub

        ''' <summary>The user's DBank account: Key is the account name, Value the password.</summary>
        Public Shared Function GetDBankAccount() As KeyValuePair(Of String, String)
            Return New KeyValuePair(Of String, String)(IniClass.GetIniSectionKey(CommonSection, "DBankAccount", Folder.ConfigIniFile),
                                                       IniClass.GetIniSectionKey(CommonSection, "DBankPassword", Folder.ConfigIniFile))
        End Function
        Public Shared Sub SetDBankAccount(account As KeyValuePair(Of String, String))
            IniClass.SetIniSectionKey(CommonSection, "DBankAccount", account.Key, Folder.ConfigIniFile)
            IniClass.SetIniSectionKey(CommonSection, "DBankPassword", account.Value, Folder.ConfigIniFile)
        End Sub
    End Class
End Namespace
