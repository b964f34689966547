' Stand-in for the device library's connected iPhone: the device is a folder (issue 4 owns this part; this file
' is the least the file-sharing window needs until that work lands, and gives way to it on merge).
' The folder's name is the identifier; each subfolder holding an Info.plist is an installed app.
Imports System.IO

Namespace Welmero.Device
    Partial Public Class iPhoneDevice
        Public Property DeviceFolder As String

        Public Sub New(folder As String)
            DeviceFolder = Path.GetFullPath(folder)
            Identifier = Path.GetFileName(DeviceFolder.TrimEnd(Path.DirectorySeparatorChar))
            DeviceName = Identifier
            ProductType = "iPhone"
            IsConnected = True
            iPath = New iPhonePath With {.RootFolder = "/", .Path = "/", .FileSharingFolder = "/"}
        End Sub

        Public Function InstalledApplications(type As ApplicationType, isRefresh As Boolean) As Dictionary(Of String, Welmero.CoreFoundation.FileSharingPackageInfo)
            Dim apps As New Dictionary(Of String, Welmero.CoreFoundation.FileSharingPackageInfo)
            For Each plist As String In Directory.GetFiles(DeviceFolder, "Info.plist", SearchOption.AllDirectories)
                Try
                    Dim dict As Claunia.PropertyList.NSDictionary = CType(Claunia.PropertyList.PropertyListParser.Parse(plist), Claunia.PropertyList.NSDictionary)
                    Dim pkg As New Welmero.CoreFoundation.FileSharingPackageInfo
                    pkg.Identifier = dict("CFBundleIdentifier").ToString()
                    pkg.Name = If(dict.ContainsKey("CFBundleDisplayName"), dict("CFBundleDisplayName").ToString(), pkg.Identifier)
                    pkg.Version = If(dict.ContainsKey("CFBundleVersion"), dict("CFBundleVersion").ToString(), "")
                    pkg.UIFileSharingEnabled = dict.ContainsKey("UIFileSharingEnabled") AndAlso CType(dict("UIFileSharingEnabled"), Claunia.PropertyList.NSNumber).ToBool()
                    pkg.Pathinfo = Path.GetDirectoryName(plist)
                    If type = ApplicationType.FileSharing AndAlso Not pkg.UIFileSharingEnabled Then Continue For
                    apps(pkg.Identifier) = pkg
                Catch ex As Exception
                End Try
            Next
            Return apps
        End Function

        Public Function GetApplicationIcon(identifier As String, placeholder As Object) As System.Drawing.Image
            Return GetIconPNGData(identifier)
        End Function

        Public Function GetIconPNGData(identifier As String) As System.Drawing.Image
            Dim folder As String = FindAppFolder(identifier)
            If folder Is Nothing Then Return Nothing
            For Each png As String In Directory.GetFiles(folder, "*.png")
                Return System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(png)))
            Next
            Return Nothing
        End Function
    End Class
End Namespace
