Namespace Welmero.CoreFoundation
    Partial Public Class JsonObject
        Inherits Dictionary(Of String, IJsonType)
        Implements IJsonType
    End Class
End Namespace
