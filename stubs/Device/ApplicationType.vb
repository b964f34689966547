' Stand-in for the device library's kinds of installed application (any, or file-sharing).
Namespace Welmero.Device
    Public Enum ApplicationType
        Any
        FileSharing
    End Enum
End Namespace
