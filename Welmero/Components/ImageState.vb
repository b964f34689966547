Namespace Welmero.Components
    Public Enum ImageState
        OneState
        TwoState
        ThreeState
        FourState
    End Enum
End Namespace
