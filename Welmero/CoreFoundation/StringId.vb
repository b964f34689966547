Namespace Welmero.CoreFoundation
    Public Enum StringId
        StrMsgClearDownloadInfo
        StrAlreadyAdd
        StrNoDeviceDetect
    End Enum
End Namespace
