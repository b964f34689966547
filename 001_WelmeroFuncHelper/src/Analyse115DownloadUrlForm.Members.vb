Imports Welmero.Components
Imports Welmero.CoreFoundation

Partial Public Class Analyse115DownloadUrlForm
    Inherits tbBaseGuiForm

    Public Property Url As String

    Public ReadOnly Property AnalyseUrl As String
        Get
            Return _analyseUrl
        End Get
    End Property

    Private Sub StopAnalyse()
    End Sub

    Private Sub CloseWithoutResult()
    End Sub

    Private Sub CloseWithResult()
    End Sub

    Private Sub FinishAnalyse()
    End Sub

    Private Sub ResetAnalyse()
    End Sub

    Private Function Analyse115DownloadUrlByPage(ByVal url As String) As Dictionary(Of String, String)
        Return Nothing
    End Function

    Private Sub OnWebClientButtonClick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
End Class
