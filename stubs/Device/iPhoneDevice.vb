Namespace Welmero.Device
    Partial Public Class iPhoneDevice
        Public Property Identifier As String
        Public Property DeviceName As String
        Public Property ProductType As String
        Public Property DeviceIdentifier As String
        Public Property VersionNumber As String
        Public Property Jailbreaked As Boolean
        Public Property InstallCydia As Boolean
        Public Sub StartSpringboardservices()
        End Sub
        Public Sub CloseSpringboardservices()
        End Sub
        Public Function FileSize(remoteFile As String) As Long
            Return Nothing
        End Function
        Public Function DownFromPhone(devicePath As String, localPath As String) As Boolean
            Return Nothing
        End Function
        Public Function DownFromPhone(afcHandle As IntPtr, devicePath As String, localPath As String) As Boolean
            Return Nothing
        End Function
        Public Property iPath As Welmero.Device.iPhonePath
        Public Property ProductVersion As String
        Public Property IsConnected As Boolean
        Public Property DefaultAfcHandle As IntPtr
        Public Function GetFiles(path As String, a1 As Boolean) As String()
            Return Nothing
        End Function
        Public Function GetFiles(afcHandle As IntPtr, path As String, a2 As Boolean) As String()
            Return Nothing
        End Function
        Public Function IsDirectory(afcHandle As IntPtr, path As String, ByRef info As iPhoneFileInfo) As Boolean
            Return Nothing
        End Function
        Public Function IsDirectory(afcHandle As IntPtr, path As String) As Boolean
            Return Nothing
        End Function
        Public Function IsDirectory(path As String, ByRef info As iPhoneFileInfo) As Boolean
            Return Nothing
        End Function
        Public Function Exists(path As String) As Boolean
            Return Nothing
        End Function
        Public Function Exists(afcHandle As IntPtr, path As String) As Boolean
            Return Nothing
        End Function
        Public Function CacheExists(devicePath As String, localPath As String) As Boolean
            Return Nothing
        End Function
        Public Property IsDeviceRemount As Boolean
        Public Function GetAfcByFileSharing(Optional identifier As String = Nothing, Optional type As HouseArrestType = Nothing) As IntPtr
            Return Nothing
        End Function
        Public Event UninstallApplicationSucceed As EventHandler(Of UninstallApplicationCompletedEventArgs)
        Public Event InstallApplicationSucceed As EventHandler(Of InstallApplicationCompletedEventArgs)
        Public Property SerialNumber As String
        Public Function GetDirectoryName(a0 As String) As String
            Return Nothing
        End Function
        Public Sub CreateDirectoryByAFC(path As String)
        End Sub
        Public Function FormatToMobilePath(path As String) As String
            Return Nothing
        End Function
        Public Sub CreateDirectory(afcHandle As IntPtr, path As String)
        End Sub
        Public Sub Rename(afcHandle As IntPtr, oldPath As String, newPath As String)
        End Sub
        Public Function GetFile(afcHandle As IntPtr, devicePath As String, localPath As String) As Boolean
            Return Nothing
        End Function
        Public Sub DeleteFolder(afcHandle As IntPtr, path As String, a2 As Boolean, callback As FileDeleteHandler)
        End Sub
        Public Sub DeleteFile(afcHandle As IntPtr, path As String)
        End Sub
        Public Function HasDirectories(path As String, a1 As String()) As Boolean
            Return Nothing
        End Function
        Public Property UpperDirectory As String
    End Class
End Namespace
