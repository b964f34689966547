Public Class Constants
    Public Shared GDOCUMENT_PATH As String
    Public Shared KE_FILEFAVORITE_LOCAL As String
    Public Shared KE_FILESEARCH As String
End Class
