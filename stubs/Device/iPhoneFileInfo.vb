' Stand-in for the device library.
Namespace Welmero.Device
    Partial Public Class iPhoneFileInfo
        Public Property isDirectory As Boolean
        Public Property st_mtime As DateTime
        Public Property st_size As Long
    End Class
End Namespace
