Namespace Welmero.Components
    Public Enum DataType
        [String]
    End Enum
End Namespace
