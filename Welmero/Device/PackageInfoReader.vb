Imports System.IO
Imports System.IO.Compression
Imports Claunia.PropertyList
Imports Welmero.CoreFoundation

Namespace Welmero.Device
    ''' <summary>
    ''' Reads an .ipa (a zip holding Payload/&lt;name&gt;.app/Info.plist) into a FileSharingPackageInfo:
    ''' name, identifier, version, file-sharing flag and icon. A file that is not such a package gives Nothing.
    ''' </summary>
    Partial Public Class PackageInfoReader
        Public Shared Function GetPackageInfo(file As String, Optional a1 As Boolean = False, Optional a2 As Boolean = False) As Welmero.CoreFoundation.FileSharingPackageInfo
            Try
                If Not System.IO.File.Exists(file) Then Return Nothing
                Using zip As ZipArchive = ZipFile.OpenRead(file)
                    Dim appDir As String = GetAppFolder(zip)
                    If appDir Is Nothing Then Return Nothing
                    Dim plist As ZipArchiveEntry = zip.GetEntry(appDir & "Info.plist")
                    If plist Is Nothing Then Return Nothing
                    Dim info As FileSharingPackageInfo = ReadInfoPlist(ReadEntry(plist), Function(name) ReadEntry(zip.GetEntry(appDir & name)))
                    If info Is Nothing Then Return Nothing
                    info.PackagePath = file
                    info.Account = ReadAccount(ReadEntry(zip.GetEntry("iTunesMetadata.plist")))
                    Return info
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>The "Payload/&lt;name&gt;.app/" folder of the package, or Nothing.</summary>
        Friend Shared Function GetAppFolder(zip As ZipArchive) As String
            For Each entry As ZipArchiveEntry In zip.Entries
                Dim parts() As String = entry.FullName.Split("/"c)
                If parts.Length >= 3 AndAlso parts(0) = "Payload" AndAlso parts(1).EndsWith(".app", StringComparison.OrdinalIgnoreCase) Then
                    Return parts(0) & "/" & parts(1) & "/"
                End If
            Next
            Return Nothing
        End Function

        Private Shared Function ReadEntry(entry As ZipArchiveEntry) As Byte()
            If entry Is Nothing Then Return Nothing
            Using s As Stream = entry.Open(), ms As New MemoryStream()
                s.CopyTo(ms)
                Return ms.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' Builds the package fields from an Info.plist (XML or binary); readFile gives the bytes of a
        ''' file beside it (Nothing when missing), for the icon.
        ''' </summary>
        Friend Shared Function ReadInfoPlist(data As Byte(), readFile As Func(Of String, Byte())) As FileSharingPackageInfo
            If data Is Nothing Then Return Nothing
            Dim dict As NSDictionary = TryCast(PropertyListParser.Parse(data), NSDictionary)
            If dict Is Nothing Then Return Nothing
            Dim info As New FileSharingPackageInfo()
            info.Identifier = PlistString(dict, "CFBundleIdentifier")
            info.Name = PlistString(dict, "CFBundleDisplayName")
            If info.Name.Length = 0 Then info.Name = PlistString(dict, "CFBundleName")
            info.Version = PlistString(dict, "CFBundleShortVersionString")
            If info.Version.Length = 0 Then info.Version = PlistString(dict, "CFBundleVersion")
            Dim sharing As NSNumber = TryCast(dict.ObjectForKey("UIFileSharingEnabled"), NSNumber)
            info.UIFileSharingEnabled = sharing IsNot Nothing AndAlso sharing.ToBool()
            info.PackagePath = ""
            For Each name As String In IconNames(dict)
                For Each candidate As String In {name, name & ".png", name & "@2x.png"}
                    Dim img As Image = iPhonePNG.ImageFromBytes(readFile(candidate))
                    If img IsNot Nothing Then
                        info.AppIcon = img
                        info.AppIconOriginal = img
                        info.GetDefaultImageName = candidate
                        Return info
                    End If
                Next
            Next
            Return info
        End Function

        ''' <summary>The Apple ID of the package's iTunesMetadata.plist ("appleId", or the download info's account), or "".</summary>
        Private Shared Function ReadAccount(data As Byte()) As String
            If data Is Nothing Then Return ""
            Try
                Dim dict As NSDictionary = TryCast(PropertyListParser.Parse(data), NSDictionary)
                If dict Is Nothing Then Return ""
                Dim account As String = PlistString(dict, "appleId")
                Dim download As NSDictionary = TryCast(dict.ObjectForKey("com.apple.iTunesStore.downloadInfo"), NSDictionary)
                If account.Length = 0 AndAlso download IsNot Nothing AndAlso TypeOf download.ObjectForKey("accountInfo") Is NSDictionary Then
                    account = PlistString(CType(download.ObjectForKey("accountInfo"), NSDictionary), "AppleID")
                End If
                Return account
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Private Shared Function PlistString(dict As NSDictionary, key As String) As String
            Dim o As NSObject = dict.ObjectForKey(key)
            If o Is Nothing Then Return ""
            Return o.ToString()
        End Function

        Private Shared Function IconNames(dict As NSDictionary) As List(Of String)
            Dim names As New List(Of String)
            Dim iconFile As String = PlistString(dict, "CFBundleIconFile")
            If iconFile.Length > 0 Then names.Add(iconFile)
            Dim arrays As New List(Of NSObject) From {dict.ObjectForKey("CFBundleIconFiles")}
            Dim icons As NSDictionary = TryCast(dict.ObjectForKey("CFBundleIcons"), NSDictionary)
            If icons IsNot Nothing AndAlso TypeOf icons.ObjectForKey("CFBundlePrimaryIcon") Is NSDictionary Then
                arrays.Add(CType(icons.ObjectForKey("CFBundlePrimaryIcon"), NSDictionary).ObjectForKey("CFBundleIconFiles"))
            End If
            For Each arr As NSObject In arrays
                If TypeOf arr Is NSArray Then
                    For Each o As NSObject In CType(arr, NSArray)
                        names.Add(o.ToString())
                    Next
                End If
            Next
            names.Add("Icon.png")
            Return names
        End Function
    End Class
End Namespace
