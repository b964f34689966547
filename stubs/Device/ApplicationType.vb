' Stand-in for the device library's app kinds.
Namespace Welmero.Device
    Public Enum ApplicationType
        Any
        FileSharing
    End Enum
End Namespace
