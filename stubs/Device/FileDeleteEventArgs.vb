' Stand-in for the device library's event arguments of a file about to be deleted on the device.
Namespace Welmero.Device
    Partial Public Class FileDeleteEventArgs
        Inherits System.EventArgs
        Public Property FilePath As String
        Public Property Cancel As Boolean
    End Class
End Namespace
