Namespace Welmero.Components
    Public Enum tbTextFormat
        None
        Normal
        TypeNumber
        TypeString
    End Enum
End Namespace
