' Stand-in for the device library's set of well-known device folders (device paths of a non-jailbroken iPhone).
Namespace Welmero.Device
    Partial Public Class iPhonePath
        Public Property FileSharingFolder As String = "/"
        Public Property Path As String = "/"
        Public Property UserApplictionFolder As String = "/private/var/mobile/Applications"
        Public Property RootFolder As String = "/"
        Public Property InstallousFolder As String = "/private/var/mobile/Documents/Installous"
        Public Property CydiaInstallFolder As String = "/private/var/root/Media/Cydia"
        Public Property SystemApplictionFolder As String = "/Applications"
        Public Property MediaFolder As String = "/private/var/mobile/Media"
        Public Property DataFolder As String = "/private/var"
    End Class
End Namespace
