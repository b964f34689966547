Namespace Welmero.Components
    Partial Public Class ExitForm
        ''' <summary>
        ''' The stored close choice, ini [Setting] CloseAction: 0 exit, 1 keep in the tray; anything
        ''' else (or none) asks each time.
        ''' </summary>
        Public Shared Property CloseSetting As Integer
            Get
                Dim value As String = Nothing
                Try
                    value = Welmero.CoreFoundation.IniClass.GetIniSectionKey("Setting", "CloseAction", Welmero.CoreFoundation.Folder.ConfigIniFile)
                Catch ex As Exception
                End Try
                Dim result As Integer
                If Integer.TryParse(value, result) Then Return result
                Return -1
            End Get
            Set(value As Integer)
                Welmero.CoreFoundation.IniClass.SetIniSectionKey("Setting", "CloseAction", value.ToString(), Welmero.CoreFoundation.Folder.ConfigIniFile)
            End Set
        End Property
    End Class
End Namespace
