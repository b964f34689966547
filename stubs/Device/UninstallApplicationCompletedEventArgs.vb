' Stand-in for the device library's event arguments of an app uninstalled from the device.
Namespace Welmero.Device
    Partial Public Class UninstallApplicationCompletedEventArgs
        Inherits System.EventArgs
        Public Property Identifier As String
    End Class
End Namespace
