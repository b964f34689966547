''' <summary>
''' Declares the shared value sets used across the program: dialog results and kinds, button and
''' progress states, file-sharing categories as bit flags, download and install statuses, and
''' tree-node, form and page kinds. Members without explicit values are numbered from 0 in
''' declaration order, so their integers depend on position.
''' </summary>
Public Enum MessageInfoResult
    Yes = 0
    No = 1
    OK = 2
    Cancel = 3
    None = 4
End Enum

Public Enum MessageInfoType
    YesNo = 0
    TaskExist = 1
    OKCancel = 2
    OK = 3
    DeleteDownload = 4
    DeleteSoftware = 5
End Enum

Public Enum ButtonState
    Start
    Pause
    ReStart
    Install
    CancelUpload
    CancelInstall
    Delete
    InstallSucceed
End Enum

Public Enum ProgressAction
    ''' <summary>
    ''' Implicitly 0, with each later member one higher, so inserting or reordering here shifts the
    ''' integer of every member after it.
    ''' </summary>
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

''' <summary>
''' Each member is a distinct power of two, so values can be combined with Or and tested with
''' And. A new member needs the next unused bit, 8192.
''' </summary>
Public Enum FileSharingType
    MyWord = 1
    MyPDF = 2
    MyTXT = 4
    MyPPT = 8
    MyExcel = 16
    MyVideo = 32
    MyCartoonBook = 64
    tbTui = 128
    UserVideo = 256
    MyMusic = 512
    MyPicture = 1024
    DataCaDemonstration = 2048
    DataExploitInsure = 4096
    ''' <summary>
    ''' Unknown is 0, so (x And Unknown) is always 0; test for it with x = FileSharingType.Unknown
    ''' instead.
    ''' </summary>
    Unknown = 0
End Enum

Public Enum Status
    DownloadWaiting = 0
    Download = 1
    Pause = 2
    Fail = 3
    Complete = 4
    InstallNormal = 5
    InstallWaiting = 6
    Installing = 7
    InstallSucceed = 8
    InstallFailed = 9
End Enum

Public Enum InstallState
    ''' <summary>
    ''' Nomal is -1, below Waiting; a variable of this type that is never assigned holds 0, which is
    ''' Waiting, not Nomal.
    ''' </summary>
    Nomal = -1
    Waiting = 0
    FileNotExist = 1
    UnZipping = 2
    Transfering = 3
    Installing = 4
    Succeed = 5
    UnSucceed = 6
    RestoreContainer = 7
    NotFit = 8
End Enum

Public Enum CloseAction
    Close
    Minize
    Cancel
End Enum

Public Enum FileFormType
    FileSystem
    UDisk
    Document
    FileSharing
    Video
End Enum

Public Enum TreeNodeType
    Device
    FileSearch
    MyFavorite
    iPod
    UDisk
    Ringtones
    iBooks
    VoiceMemo
    Cydia
    PxlInstall
    Installous
    SystemApp
    UserApp
    Media
    Root
    Other
    FileSharing
    Document
    Video
    Common
    FileSystem
    Computer
    CameraRoll
    MultiMedia
    FileTransfer
    NavigationBack
    Cloud
End Enum

Public Enum FileOperate
    None = 0
    CopyAndReplace = 1
    ''' <summary>
    ''' No member has the value 2, so converting a stored 2 gives an unnamed FileOperate rather than
    ''' any listed action.
    ''' </summary>
    CopyNew = 3
    Skip = 4
    Cancel = 5
    NewFolder = 6
    Rename = 7
End Enum

Public Enum FileLoadType
    Pic
End Enum

Public Enum MainFormType
    Normal
    Simple
End Enum

Public Enum MainPanelType
    Applications
End Enum

Public Enum MenuItemState
    SoftName
    Account
    Type
End Enum

Public Enum PageKey
    Location
End Enum

Public Enum PageState
    Soft
    Download
    Jailbreak
    FileSharing
    Feature
End Enum

Public Enum UserFormType
    FileSharingForm
End Enum
