Namespace Welmero.Device
    Partial Public Class iPhonePath
        Public Property FileSharingFolder As String
        Public Property Path As String
        Public Property UserApplictionFolder As String
        Public Property RootFolder As String
        Public Property InstallousFolder As String
        Public Property CydiaInstallFolder As String
        Public Property SystemApplictionFolder As String
        Public Property MediaFolder As String
        Public Property DataFolder As String
    End Class
End Namespace
