Namespace Welmero.Components
    Public Enum ListViewItemType
        Folder
    End Enum
End Namespace
