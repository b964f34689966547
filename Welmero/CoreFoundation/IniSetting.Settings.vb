Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' The program's options shown in the settings dialog, kept in the section "Setting" of
    ''' Folder.ConfigIniFile. A value never saved reads as the dialog's own default.
    ''' </summary>
    Partial Public Class IniSetting
        Private Const SettingSection As String = "Setting"

        Private Shared Function GetValue(key As String, defaultValue As String) As String
            Dim value As String = IniClass.GetIniSectionKey(SettingSection, key, Folder.ConfigIniFile)
            If value.Length = 0 Then Return defaultValue
            Return value
        End Function

        Private Shared Sub SetValue(key As String, value As String)
            IniClass.SetIniSectionKey(SettingSection, key, value, Folder.ConfigIniFile)
        End Sub

        Private Shared Function GetBoolean(key As String, defaultValue As Boolean) As Boolean
            Return GetValue(key, If(defaultValue, "1", "0")) = "1"
        End Function

        Private Shared Sub SetBoolean(key As String, value As Boolean)
            SetValue(key, If(value, "1", "0"))
        End Sub

        Public Shared Function GetAutoInstallValue() As Boolean
            Return GetBoolean("AutoInstall", False)
        End Function
        Public Shared Sub SetAutoInstallValue(value As Boolean)
            SetBoolean("AutoInstall", value)
        End Sub

        Public Shared Function GetSoundValue() As Boolean
            Return GetBoolean("Sound", False)
        End Function
        Public Shared Sub SetSoundValue(value As Boolean)
            SetBoolean("Sound", value)
        End Sub

        Public Shared Function GetFormValue() As Boolean
            Return GetBoolean("Form", False)
        End Function
        Public Shared Sub SetFormValue(value As Boolean)
            SetBoolean("Form", value)
        End Sub

        Public Shared Function GetClipboardValue() As Boolean
            Return GetBoolean("Clipboard", False)
        End Function
        Public Shared Sub SetClipboardValue(value As Boolean)
            SetBoolean("Clipboard", value)
        End Sub

        Public Shared Function GetBHOTagValue() As Boolean
            Return GetBoolean("BHOTag", False)
        End Function
        Public Shared Sub SetBHOTagValue(value As Boolean)
            SetBoolean("BHOTag", value)
        End Sub

        Public Shared Function GetBHOSwitchValue() As Boolean
            Return GetBoolean("BHOSwitch", False)
        End Function
        Public Shared Sub SetBHOSwitchValue(value As Boolean)
            SetBoolean("BHOSwitch", value)
        End Sub

        Public Shared Function GetRememberValue() As Boolean
            Return GetBoolean("Remember", True)
        End Function
        Public Shared Sub SetRememberValue(value As Boolean)
            SetBoolean("Remember", value)
        End Sub

        Public Shared Function GetLinkIPAValue() As Boolean
            Return GetBoolean("LinkIPA", True)
        End Function
        Public Shared Sub SetLinkIPAValue(value As Boolean)
            SetBoolean("LinkIPA", value)
        End Sub

        ''' <summary>The download manager's number of simultaneous tasks.</summary>
        Public Shared Function GetMaxDownloadCount() As Integer
            Dim count As Integer = CInt(Val(GetValue("MaxDownloadCount", "3")))
            If count <= 0 Then Return 3
            Return count
        End Function
        Public Shared Sub SetMaxDownloadCount(value As Integer)
            SetValue("MaxDownloadCount", value.ToString())
        End Sub

        ''' <summary>The close action of the main window as a CloseAction value; -1 while none is stored.</summary>
        Public Shared Function GetCloseAction() As Integer
            Return CInt(Val(GetValue("CloseAction", "-1")))
        End Function
        Public Shared Sub SetCloseAction(value As Integer)
            SetValue("CloseAction", value.ToString())
        End Sub

        ''' <summary>The website list, one site a line; the ini keeps it on one line, joined by "|".</summary>
        Public Shared Function GetWebsiteContent() As String
            Return GetValue("Website", "").Replace("|", vbCrLf)
        End Function
        Public Shared Sub SetWebsiteContent(value As String)
            SetValue("Website", String.Join("|", value.Split({vbCrLf, vbLf}, StringSplitOptions.None)))
        End Sub
    End Class
End Namespace
