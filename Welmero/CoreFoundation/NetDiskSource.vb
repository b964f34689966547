Namespace Welmero.CoreFoundation
    Public Enum NetDiskSource
        Direct
        Other
        netDisk_Bp4
    End Enum
End Namespace
