Namespace Welmero.Device
    Partial Public Class MobileDeviceManager
        Public Property ConnectedDevices As List(Of iPhoneDevice)
        Public Event ConnectionChanged As EventHandler(Of ConnectionChangedEventArgs)
        Public Sub StartListen()
        End Sub
    End Class
End Namespace
