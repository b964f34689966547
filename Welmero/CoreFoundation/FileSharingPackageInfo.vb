Namespace Welmero.CoreFoundation
    Partial Public Class FileSharingPackageInfo
        Inherits PackageInfo
        Public Property PinyinSort As String
        Public Property PackagePath As String
        ''' <summary>The account the package was bought with (iTunesMetadata.plist), or "".</summary>
        Public Property Account As String = ""
        Public Property CrackedInfo As CrakedInfo
        ''' <summary>No crack detection exists here; the status already known is given back.</summary>
        Public Function GetCrakedStatus(a0 As Boolean) As CrakedInfo
            Return CrackedInfo
        End Function
        Public Property AppIcon As System.Drawing.Image
        Public Property AppIconOriginal As System.Drawing.Image
        Public Property Pathinfo As String
        Public Property AppSmallIcon As System.Drawing.Image
        Public Property Placeholder As Object
        Public Property OriginalImage As System.Drawing.Image
        Public Property GetDefaultImageName As String
    End Class
End Namespace
