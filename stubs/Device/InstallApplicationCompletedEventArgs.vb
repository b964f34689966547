' Stand-in for the device library.
Namespace Welmero.Device
    Partial Public Class InstallApplicationCompletedEventArgs
        Inherits System.EventArgs
        Public Property Info As Welmero.CoreFoundation.FileSharingPackageInfo
        Public Property UDID As String
    End Class
End Namespace
