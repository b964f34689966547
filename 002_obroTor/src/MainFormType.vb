Public Enum MainFormType
    Simple
End Enum
