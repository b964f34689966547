Namespace Welmero.CoreFoundation
    Public Enum ResourceType
        Any
        Software
    End Enum
End Namespace
