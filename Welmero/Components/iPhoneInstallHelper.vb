Namespace Welmero.Components
    Partial Public Class iPhoneInstallHelper
        Public Sub New(device As Welmero.Device.iPhoneDevice)
        End Sub
        Public Sub RemoveAbandonApp(app As Welmero.CoreFoundation.FileSharingPackageInfo)
        End Sub
        Public Sub UploadCancle()
        End Sub
        Public Sub StartToInstallApp(apps As List(Of Welmero.CoreFoundation.FileSharingPackageInfo))
        End Sub
        Public Event InstallStateChanged As EventHandler
        Public Event InstallFinished As EventHandler
        Public Sub New()
        End Sub
    End Class
End Namespace
