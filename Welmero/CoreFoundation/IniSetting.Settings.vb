Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' The options the settings dialog shows, kept with the other switches in the section
    ''' "Setting"; a value never saved reads as the dialog's own default.
    ''' </summary>
    Partial Public Class IniSetting
        Public Shared Sub SetAutoInstallValue(value As Boolean)
            SetBool("AutoInstall", value)
        End Sub

        Public Shared Sub SetSoundValue(value As Boolean)
            SetBool("Sound", value)
        End Sub

        Public Shared Sub SetFormValue(value As Boolean)
            SetBool("Form", value)
        End Sub

        Public Shared Function GetClipboardValue() As Boolean
            Return GetBool("Clipboard", False)
        End Function
        Public Shared Sub SetClipboardValue(value As Boolean)
            SetBool("Clipboard", value)
        End Sub

        Public Shared Function GetBHOTagValue() As Boolean
            Return GetBool("BHOTag", False)
        End Function
        Public Shared Sub SetBHOTagValue(value As Boolean)
            SetBool("BHOTag", value)
        End Sub

        Public Shared Function GetBHOSwitchValue() As Boolean
            Return GetBool("BHOSwitch", False)
        End Function
        Public Shared Sub SetBHOSwitchValue(value As Boolean)
            SetBool("BHOSwitch", value)
        End Sub

        Public Shared Function GetRememberValue() As Boolean
            Return GetBool("Remember", True)
        End Function
        Public Shared Sub SetRememberValue(value As Boolean)
            SetBool("Remember", value)
        End Sub

        Public Shared Function GetLinkIPAValue() As Boolean
            Return GetBool("LinkIPA", True)
        End Function
        Public Shared Sub SetLinkIPAValue(value As Boolean)
            SetBool("LinkIPA", value)
        End Sub

        ''' <summary>The download manager's number of simultaneous tasks, read by GetMaxDownloadCount.</summary>
        Public Shared Sub SetMaxDownloadCount(value As Integer)
            IniClass.SetIniSectionKey(Section, "DownloadTaskCount", value.ToString(), Folder.ConfigIniFile)
        End Sub

        ''' <summary>The main window's close action as a CloseAction value; -1 while none is stored.</summary>
        Public Shared Function GetCloseAction() As Integer
            Dim action As Integer
            If Integer.TryParse(IniClass.GetIniSectionKey(Section, "CloseAction", Folder.ConfigIniFile), action) Then
                Return action
            End If
            Return -1
        End Function
        Public Shared Sub SetCloseAction(value As Integer)
            IniClass.SetIniSectionKey(Section, "CloseAction", value.ToString(), Folder.ConfigIniFile)
        End Sub

        ''' <summary>The website list, one site a line; the ini keeps it on one line, joined by "|".</summary>
        Public Shared Function GetWebsiteContent() As String
            Return IniClass.GetIniSectionKey(Section, "Website", Folder.ConfigIniFile).Replace("|", vbCrLf)
        End Function
        Public Shared Sub SetWebsiteContent(value As String)
            IniClass.SetIniSectionKey(Section, "Website", String.Join("|", value.Split({vbCrLf, vbLf}, StringSplitOptions.None)), Folder.ConfigIniFile)
        End Sub
    End Class
End Namespace
