Public Enum PageState
    Soft
    Download
    Jailbreak
    FileSharing
    Feature
End Enum
