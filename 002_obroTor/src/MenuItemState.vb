Public Enum MenuItemState
    SoftName
    Account
    Type
End Enum
