Namespace Welmero.Device
    Partial Public Class PackageInfoReader
        Public Shared Function GetPackageInfo(file As String, Optional a1 As Boolean = False, Optional a2 As Boolean = False) As Welmero.CoreFoundation.FileSharingPackageInfo
            Return Nothing
        End Function
    End Class
End Namespace
