' Stand-in for the device library.
Namespace Welmero.Device
    Partial Public Class iPhoneDevice
        Public Property Identifier As String
        Public Property DeviceName As String
        Public Property ProductType As String
        Public Property DeviceIdentifier As String
        Public Property VersionNumber As String
        Public Property Jailbreaked As Boolean
        Public Property InstallCydia As Boolean
        Public Sub StartSpringboardservices()
        End Sub
        Public Sub CloseSpringboardservices()
        End Sub
        Public Property ProductVersion As String
        Public Property IsConnected As Boolean
        Public Property IsDeviceRemount As Boolean
        Public Event UninstallApplicationSucceed As EventHandler(Of UninstallApplicationCompletedEventArgs)
        Public Event InstallApplicationSucceed As EventHandler(Of InstallApplicationCompletedEventArgs)
        Public Property SerialNumber As String
        Public Property UpperDirectory As String
    End Class
End Namespace
