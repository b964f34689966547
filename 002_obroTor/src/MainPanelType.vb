Public Enum MainPanelType
    Applications
End Enum
