Public Enum UserFormType
    FileSharingForm
End Enum
