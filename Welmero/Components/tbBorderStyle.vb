Namespace Welmero.Components
    Public Enum tbBorderStyle
        FixedSingle
        InsideFill
    End Enum
End Namespace
