Namespace Welmero.CoreFoundation
    Public Enum ResourceClass
        XAP
        Software
    End Enum
End Namespace
