Namespace Welmero.CoreFoundation
    Public Class JsonObject
        Inherits Dictionary(Of String, IJsonType)
        Implements IJsonType
    End Class
End Namespace
