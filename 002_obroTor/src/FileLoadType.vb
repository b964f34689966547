Public Enum FileLoadType
    Pic
End Enum
