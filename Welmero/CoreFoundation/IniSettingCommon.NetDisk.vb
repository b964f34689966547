Namespace Welmero.CoreFoundation
    Partial Public Class IniSettingCommon
        ' The 115 values of the settings: read once from the ini file (section 115), then kept here.
        Private Shared _isp As String
        Private Shared _server115Account As New KeyValuePair(Of String, String)
        Private Shared _user115Account As KeyValuePair(Of String, String)
        Private Shared _loaded115 As Boolean

        Private Shared Sub Load115()
            If _loaded115 Then Return
            _loaded115 = True
            _isp = Read115("ISP")
            Dim account As String = Read115("Account")
            If account.Length > 0 Then _user115Account = New KeyValuePair(Of String, String)(account, Read115("Password"))
        End Sub

        Private Shared Function Read115(key As String) As String
            Try
                Return If(IniClass.GetIniSectionKey("115", key, Folder.ConfigIniFile), "")
            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>The user's ISP name as the ISP service gave it; "" until it is known.</summary>
        Public Shared ReadOnly Property GetISP As String
            Get
                Load115()
                Return If(_isp, "")
            End Get
        End Property

        Public Shared Sub SetISP(isp As String)
            Load115()
            _isp = isp
        End Sub

        ''' <summary>The user's own 115 account (Key account, Value password); Key Nothing when none.</summary>
        Public Shared Function GetUser115Account() As KeyValuePair(Of String, String)
            Load115()
            Return _user115Account
        End Function

        ''' <summary>The account the vendor's service handed out; Key Nothing when none is kept.</summary>
        Public Shared Function GetServer115Account() As KeyValuePair(Of String, String)
            Return _server115Account
        End Function

        Public Shared Sub SetServer115Account(account As KeyValuePair(Of String, String))
            _server115Account = account
        End Sub

        Public Shared Sub RemoveServer115Account()
            _server115Account = New KeyValuePair(Of String, String)
        End Sub
    End Class
End Namespace
