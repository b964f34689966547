Namespace Welmero.CoreFoundation
    Public Enum TaskSource
        MemberDownload
        ObroTor
        FamilySharingDownload
        Search
    End Enum
End Namespace
