' Stand-in for the device library's connection actions.
Namespace Welmero.Device
    Public Enum DeviceAction
        Connected
        Disconnected
    End Enum
End Namespace
