' Stand-in for the device library.
Namespace Welmero.Device
    Partial Public Class UninstallApplicationCompletedEventArgs
        Inherits System.EventArgs
        Public Property Identifier As String
    End Class
End Namespace
