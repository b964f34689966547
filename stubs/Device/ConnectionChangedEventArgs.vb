' Stand-in for the device library.
Namespace Welmero.Device
    Partial Public Class ConnectionChangedEventArgs
        Inherits System.EventArgs
        Public Property Action As DeviceAction
        Public Property Device As iPhoneDevice
    End Class
End Namespace
