Imports System.IO
Imports System.IO.Compression
Imports Welmero.CoreFoundation

Namespace Welmero.Device
    ''' <summary>
    ''' Stand-in for the device library's iPhoneDevice: identity, installed apps, icons, install and
    ''' uninstall. The device is a folder under MobileDeviceManager.DeviceRoot:
    '''   &lt;udid&gt;/Device.txt                    lines "Key=Value": DeviceName, ProductType, ProductVersion,
    '''                                        SerialNumber (Identifier is the folder name unless given)
    '''   &lt;udid&gt;/Applications/&lt;bundle id&gt;/     one installed app: the .app contents (Info.plist, icon) and Documents/
    '''   &lt;udid&gt;/PublicStaging/               packages being transferred
    ''' Everything is read from the folder. The file-access members are in iPhoneDevice.Files.vb.
    ''' </summary>
    Partial Public Class iPhoneDevice
        Public Const InfoFileName As String = "Device.txt"

        Private _apps As Dictionary(Of String, FileSharingPackageInfo)

        Public ReadOnly Property DeviceFolder As String

        Public Sub New(folder As String)
            DeviceFolder = folder
            Identifier = Path.GetFileName(folder)
            Dim info As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line As String In File.ReadAllLines(Path.Combine(folder, InfoFileName))
                Dim i As Integer = line.IndexOf("="c)
                If i > 0 Then info(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
            Next
            If info.ContainsKey("Identifier") Then Identifier = info("Identifier")
            DeviceIdentifier = Identifier
            DeviceName = If(info.ContainsKey("DeviceName"), info("DeviceName"), Identifier)
            ProductType = If(info.ContainsKey("ProductType"), info("ProductType"), "iPhone")
            ProductVersion = If(info.ContainsKey("ProductVersion"), info("ProductVersion"), "")
            SerialNumber = If(info.ContainsKey("SerialNumber"), info("SerialNumber"), "")
            Dim parts() As String = ProductVersion.Split("."c)
            Dim major, minor As Integer
            Integer.TryParse(parts(0), major)
            If parts.Length > 1 Then Integer.TryParse(parts(1), minor)
            VersionNumber = CStr(major * 100 + minor * 10)
            IsConnected = True
        End Sub

        Public ReadOnly Property ApplicationsFolder As String
            Get
                Return Path.Combine(DeviceFolder, "Applications")
            End Get
        End Property

        ''' <summary>The folder of an installed app.</summary>
        Public Function GetAppFolder(identifier As String) As String
            Return Path.Combine(ApplicationsFolder, identifier)
        End Function

        ''' <summary>The installed apps by identifier, read from Applications/*/Info.plist (again when isRefresh).</summary>
        Public Function InstalledApplications(type As ApplicationType, isRefresh As Boolean) As Dictionary(Of String, Welmero.CoreFoundation.FileSharingPackageInfo)
            SyncLock Me
                If _apps IsNot Nothing AndAlso Not isRefresh Then Return New Dictionary(Of String, FileSharingPackageInfo)(_apps)
                Dim apps As New Dictionary(Of String, FileSharingPackageInfo)
                If Directory.Exists(ApplicationsFolder) Then
                    For Each dir As String In Directory.GetDirectories(ApplicationsFolder)
                        Dim info As FileSharingPackageInfo = ReadApp(dir)
                        If info IsNot Nothing AndAlso info.Identifier.Length > 0 AndAlso Not apps.ContainsKey(info.Identifier) Then apps.Add(info.Identifier, info)
                    Next
                End If
                _apps = apps
                Return New Dictionary(Of String, FileSharingPackageInfo)(apps)
            End SyncLock
        End Function

        Private Shared Function ReadApp(dir As String) As FileSharingPackageInfo
            Try
                Dim plist As String = Path.Combine(dir, "Info.plist")
                If Not File.Exists(plist) Then Return Nothing
                Dim info As FileSharingPackageInfo = PackageInfoReader.ReadInfoPlist(File.ReadAllBytes(plist), Function(name) If(File.Exists(Path.Combine(dir, name)), File.ReadAllBytes(Path.Combine(dir, name)), Nothing))
                If info IsNot Nothing Then info.PackagePath = dir
                Return info
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>The icon of an installed app; Nothing when the app (or its icon) is not there.</summary>
        Public Function GetIconPNGData(identifier As String) As System.Drawing.Image
            Dim info As FileSharingPackageInfo = ReadApp(GetAppFolder(identifier))
            If info Is Nothing Then Return Nothing
            Return info.AppIcon
        End Function

        Public Function GetApplicationIcon(identifier As String, placeholder As Object) As System.Drawing.Image
            Dim img As System.Drawing.Image = GetIconPNGData(identifier)
            If img Is Nothing Then img = TryCast(placeholder, System.Drawing.Image)
            Return img
        End Function

        Public Function GetAppImage(identifier As String, imageName As String) As System.Drawing.Image
            Return iPhonePNG.ImageFromFile(Path.Combine(GetAppFolder(identifier), imageName))
        End Function

        ''' <summary>
        ''' Copies a package into PublicStaging, reporting the percentage copied; returns the staged path.
        ''' Cancel is asked between blocks; a cancelled transfer leaves nothing behind and gives Nothing.
        ''' </summary>
        Public Function TransferPackage(localPath As String, progress As Action(Of Integer), cancel As Func(Of Boolean)) As String
            Dim staging As String = Path.Combine(DeviceFolder, "PublicStaging")
            Directory.CreateDirectory(staging)
            Dim target As String = Path.Combine(staging, Path.GetFileName(localPath))
            Using src As FileStream = File.OpenRead(localPath), dst As FileStream = File.Create(target)
                Dim buf(16383) As Byte
                Dim total As Long = Math.Max(1, src.Length)
                Dim n As Integer = src.Read(buf, 0, buf.Length)
                While n > 0
                    If cancel IsNot Nothing AndAlso cancel() Then Exit While
                    dst.Write(buf, 0, n)
                    If progress IsNot Nothing Then progress(CInt(dst.Length * 100 \ total))
                    n = src.Read(buf, 0, buf.Length)
                End While
            End Using
            If cancel IsNot Nothing AndAlso cancel() Then
                File.Delete(target)
                Return Nothing
            End If
            Return target
        End Function

        ''' <summary>
        ''' Installs a package: unpacks its Payload/&lt;name&gt;.app into Applications/&lt;identifier&gt;
        ''' (replacing an older install, keeping Documents/) and raises InstallApplicationSucceed.
        ''' </summary>
        Public Function InstallApplication(packagePath As String) As FileSharingPackageInfo
            Dim info As FileSharingPackageInfo = PackageInfoReader.GetPackageInfo(packagePath)
            If info Is Nothing OrElse info.Identifier.Length = 0 Then Return Nothing
            Dim appDir As String = GetAppFolder(info.Identifier)
            Using zip As ZipArchive = ZipFile.OpenRead(packagePath)
                Dim prefix As String = PackageInfoReader.GetAppFolder(zip)
                For Each entry As ZipArchiveEntry In zip.Entries
                    If Not entry.FullName.StartsWith(prefix) OrElse entry.FullName.Length = prefix.Length Then Continue For
                    Dim target As String = Path.GetFullPath(Path.Combine(appDir, entry.FullName.Substring(prefix.Length)))
                    If Not target.StartsWith(Path.GetFullPath(appDir)) Then Continue For
                    If entry.FullName.EndsWith("/") Then
                        Directory.CreateDirectory(target)
                    Else
                        Directory.CreateDirectory(Path.GetDirectoryName(target))
                        entry.ExtractToFile(target, True)
                    End If
                Next
            End Using
            Directory.CreateDirectory(Path.Combine(appDir, "Documents"))
            InstalledApplications(ApplicationType.Any, True)
            RaiseEvent InstallApplicationSucceed(Me, New InstallApplicationCompletedEventArgs With {.Info = info, .UDID = Identifier})
            Return info
        End Function

        ''' <summary>Removes an installed app's folder and raises UninstallApplicationSucceed.</summary>
        Public Function UninstallApplication(identifier As String) As Boolean
            Dim appDir As String = GetAppFolder(identifier)
            If Not Directory.Exists(appDir) Then Return False
            Directory.Delete(appDir, True)
            InstalledApplications(ApplicationType.Any, True)
            RaiseEvent UninstallApplicationSucceed(Me, New UninstallApplicationCompletedEventArgs With {.Identifier = identifier})
            Return True
        End Function
    End Class
End Namespace
