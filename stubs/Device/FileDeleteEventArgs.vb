' Stand-in for the device library.
Namespace Welmero.Device
    Partial Public Class FileDeleteEventArgs
        Inherits System.EventArgs
        Public Property FilePath As String
        Public Property Cancel As Boolean
    End Class
End Namespace
