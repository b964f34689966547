Namespace Welmero.Device
    Public Enum ApplicationType
        Any
        FileSharing
    End Enum
End Namespace
