Public Class WatcherFileInfo
    Public Property FileOniPhone As String
    Public Property FileOnPC As String
    Public Sub New()
    End Sub
End Class
