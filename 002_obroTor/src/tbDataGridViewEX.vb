Public Class tbDataGridViewEX
    Inherits Welmero.Components.tbDataGridView
    Public Sub New(language As Welmero.CoreFoundation.LanguageInterface, name As String, device As Welmero.Device.iPhoneDevice, installHelper As Welmero.Components.iPhoneInstallHelper)
    End Sub
    Public Event DeleteItemCompleted As EventHandler
    Public Sub SetInstallHelper(a0 As Welmero.Components.iPhoneInstallHelper)
    End Sub
    Public Sub RemoveItemByPackageInfo(a0 As List(Of Welmero.CoreFoundation.FileSharingPackageInfo))
    End Sub
    Public Property SoftPackages As Dictionary(Of String, Welmero.CoreFoundation.FileSharingPackageInfo)
    Public Sub StartToInstallApp(apps As List(Of Welmero.CoreFoundation.FileSharingPackageInfo))
    End Sub
    Public Property _Device As Welmero.Device.iPhoneDevice
    Public Sub AddItemToDatagridview(packages As Object, a1 As Boolean)
    End Sub
    Public Sub New()
    End Sub
End Class
