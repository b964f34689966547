Namespace Welmero.CoreFoundation
    Public Enum TaskState
        Waiting
        Downloading
        Completed
        Fail
    End Enum
End Namespace
