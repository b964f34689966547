Public Enum ListItemEditType
    NewFolder
    Rename
End Enum
