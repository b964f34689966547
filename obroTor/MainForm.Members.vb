Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    Private Sub Bangding()
    End Sub

    Private Sub ExtLang()
    End Sub


End Class
