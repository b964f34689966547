Namespace Welmero.CoreFoundation
    Public Interface IJsonType
    End Interface
End Namespace
