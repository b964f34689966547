Namespace Welmero.Device
    ''' <summary>
    ''' Stand-in for the device library's progress steps. The members and their order are those of
    ''' obroTor's own ProgressAction, whose values frmFile compares with these.
    ''' </summary>
    Public Enum ProgressAction
        SyncPrepair
        Prepair
        CreateThumbnail
        Transfer
        UpdateDatabase
        Completed
        Delete
        DownloadApp
        ProgressDoing
        ProgressRemove
        ProgressChecking
        ProgressSearching
        ProgressSyncing
    End Enum
End Namespace
