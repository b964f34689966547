Namespace Welmero.CoreFoundation
    Public Enum NetDiskSource
        Direct
        Other
        netDisk_Bp4
        netDisk_115
        netDisk_Xunlei
        netDisk_Dbank
    End Enum
End Namespace
