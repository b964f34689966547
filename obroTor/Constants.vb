Public Class Constants
    ''' <summary>The folder of an app's shared documents, relative to its container.</summary>
    Public Shared GDOCUMENT_PATH As String = "/Documents"
    Public Shared KE_FILEFAVORITE_LOCAL As String = "MyFavorite"
    Public Shared KE_FILESEARCH As String = "FileSearch"
End Class
