Namespace Welmero.Device
    Public Enum DeviceAction
        Connected
        Disconnected
    End Enum
End Namespace
