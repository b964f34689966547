Namespace Welmero.CoreFoundation
    Partial Public Class IniSettingCommon
        ' The 115 values of the settings, section "115" of the ini file.
        Private Const Section115 As String = "115"

        ''' <summary>The user's ISP name as the ISP service gave it; "" until it is known.</summary>
        Public Shared ReadOnly Property GetISP As String
            Get
                Return IniClass.GetIniSectionKey(Section115, "ISP", Folder.ConfigIniFile)
            End Get
        End Property

        Public Shared Sub SetISP(ByVal isp As String)
            IniClass.SetIniSectionKey(Section115, "ISP", isp, Folder.ConfigIniFile)
        End Sub

        ''' <summary>The user's own 115 account (Key account, Value password); Key Nothing when none.</summary>
        Public Shared Function GetUser115Account() As KeyValuePair(Of String, String)
            Return Read115Account("Account", "Password")
        End Function

        ''' <summary>The account the vendor's service handed out; Key Nothing when none is kept.</summary>
        Public Shared Function GetServer115Account() As KeyValuePair(Of String, String)
            Return Read115Account("ServerAccount", "ServerPassword")
        End Function

        Public Shared Sub SetServer115Account(ByVal account As KeyValuePair(Of String, String))
            IniClass.SetIniSectionKey(Section115, "ServerAccount", If(account.Key, ""), Folder.ConfigIniFile)
            IniClass.SetIniSectionKey(Section115, "ServerPassword", If(account.Value, ""), Folder.ConfigIniFile)
        End Sub

        Public Shared Sub RemoveServer115Account()
            SetServer115Account(New KeyValuePair(Of String, String)())
        End Sub

        Private Shared Function Read115Account(ByVal accountKey As String, ByVal passwordKey As String) As KeyValuePair(Of String, String)
            Dim account As String = IniClass.GetIniSectionKey(Section115, accountKey, Folder.ConfigIniFile)
            If account.Length = 0 Then Return New KeyValuePair(Of String, String)()
            Return New KeyValuePair(Of String, String)(account, IniClass.GetIniSectionKey(Section115, passwordKey, Folder.ConfigIniFile))
        End Function
    End Class
End Namespace
