' Stand-in for the device library.
Namespace Welmero.Device
    Public Enum ApplicationType
        Any
        FileSharing
    End Enum
End Namespace
