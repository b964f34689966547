Namespace Welmero.CoreFoundation
    Partial Public Class JsonString
        Implements IJsonType
        Public Property Value As String
    End Class
End Namespace
