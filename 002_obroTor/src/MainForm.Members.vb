Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    Private Sub Bangding()
    End Sub

    Private Sub ExtLang()
    End Sub

    Private Sub ShowFileSharing(b As Boolean)
    End Sub

    Private Sub ShowForm(frm As Form)
    End Sub


End Class
