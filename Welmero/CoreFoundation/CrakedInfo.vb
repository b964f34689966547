Namespace Welmero.CoreFoundation
    Public Enum CrakedInfo
        None
        Unknown
    End Enum
End Namespace
