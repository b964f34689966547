Public Enum PageKey
    Location
End Enum
