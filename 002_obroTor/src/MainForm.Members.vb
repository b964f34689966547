Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    Private Sub Bangding()
    End Sub

    Private Sub ExtLang()
    End Sub

    Private Sub FileDownWithNetDisk(netdisk As NetDiskSource, url As String, a2 As String)
    End Sub

    Private Sub OpenWebUrl(url As String, isFormAtStartup As Boolean)
    End Sub

    Private Function IsWinxp(frm As Form) As Boolean
        Return Nothing
    End Function

    Private Sub RefreshPage(state As PageState)
    End Sub

    Private Sub ShowFileSharing(b As Boolean)
    End Sub

    Private Sub LoadJailbreakData()
    End Sub

    Private Function CheckMobileClientUpgrade() As Boolean
        Return Nothing
    End Function

    Private Function GetParentProcess() As Object
        Return Nothing
    End Function

    Private Sub ShowForm(frm As Form)
    End Sub

    Private Function GetRealCodeUrl(url As String) As String
        Return Nothing
    End Function

End Class
