Namespace Welmero.CoreFoundation
    Public Enum PinYinOptions
        [Default]
        FirstLetterOnly
    End Enum
End Namespace
