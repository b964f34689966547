' Static helpers that query a connected device through the iPhoneDevice wrapper: they resolve a
' product label, look up packages in a local list, filter the device's file-sharing apps, detect
' installed items by whether an icon can be fetched, and cache app icons on disk. GetDevicePNGData
' stores icons under the path built by GetDevicePNGCachePath, reading that path first and falling
' back to the device. CheckAppSyncInstall copies a remote file into the temp folder, then splits
' its text into blocks that start at "Depends:" and inspects each block with ReadContent.
' GetFileSharingPackagesWithoutIcon runs its query between StartSpringboardservices and
' CloseSpringboardservices.
Imports System.IO
Imports PkgInstaller
Imports Welmero.CoreFoundation
Imports Welmero.Device

Public Class iPhoneDeviceHelper

    Public Shared Function GetDeviceProduct(ByVal device As iPhoneDevice) As String
        Dim strProduct As String = ""
        Dim str As String = device.ProductType.ToLower
        Dim i As Integer = 0
        ' ProductType may come back empty, so it is polled up to 10 times at 0.1 second intervals,
        ' about one second in all, before continuing with whatever value it has.
        Do While str.Length = 0 AndAlso i < 10
            Utility.WaitSeconds(0.1)
            i += 1
            str = device.ProductType.ToLower
        Loop

        ' Only product types containing "ipod3" or "ipod4" get a label. Any other device, or a
        ' type still empty after the retries, returns "". For example, "iPod4,1" lowers to
        ' "ipod4,1" and matches the second branch.
        If str.IndexOf("ipod3") >= 0 Then
            strProduct = "iPod Touch"
        ElseIf str.IndexOf("ipod4") >= 0 Then
            strProduct = "iPod touch (4th Generation)"
        End If
        Return strProduct

    End Function

    ''' <summary>
    ''' Returns the first entry whose identifier matches case-insensitively. When strVersion is
    ''' non-blank, the version must also match case-insensitively. A Nothing or empty list, or no
    ''' match, returns Nothing. The list is passed ByRef but is never reassigned.
    ''' </summary>
    Public Shared Function GetPackageInfoFromLocal(ByVal identifier As String, ByRef lstLocalPackages As List(Of PackageInfo), Optional ByVal strVersion As String = "") As PackageInfo
        GetPackageInfoFromLocal = Nothing
        If lstLocalPackages Is Nothing Then Exit Function
        If lstLocalPackages.Count = 0 Then Exit Function

        For Each pInfo As PackageInfo In lstLocalPackages
            If String.Compare(identifier, pInfo.Identifier, True) = 0 Then
                If strVersion.Trim.Length > 0 Then
                    If String.Compare(pInfo.Version, strVersion, True) = 0 Then
                        Return pInfo
                    End If
                Else
                    Return pInfo
                End If
            End If
        Next

    End Function

    Public Shared Function GetFileSharingPackagesWithoutIcon(ByVal device As iPhoneDevice, Optional ByVal isRefresh As Boolean = False, Optional ByVal isFileSharingItemOnly As Boolean = False) As List(Of FileSharingPackageInfo)
        Dim fShareApp As New List(Of FileSharingPackageInfo)

        Dim dicInstalledApps As Dictionary(Of String, FileSharingPackageInfo) = Nothing

        ' The service is closed after the Try block. Because the Catch swallows every exception,
        ' the close still runs after a failed query, and the apps collected up to the failure are
        ' returned.
        device.StartSpringboardservices()
        Try
            dicInstalledApps = device.InstalledApplications(ApplicationType.FileSharing, isRefresh)
            If dicInstalledApps Is Nothing Then Exit Try
            Dim isJailbreak As Boolean = device.Jailbreaked
            For Each pInfo As FileSharingPackageInfo In dicInstalledApps.Values
                '选中jalibreak状态下，禁止显示非文件共享。或取消不支持文件共享（iTunes认为的）的
                If isJailbreak AndAlso Not pInfo.UIFileSharingEnabled Then
                    Continue For
                End If

                If isFileSharingItemOnly AndAlso Not pInfo.UIFileSharingEnabled Then
                    Continue For
                End If

                fShareApp.Add(pInfo)
                ' DoEvents pumps pending window messages after each added item, so UI events can
                ' run in the middle of this loop.
                System.Windows.Forms.Application.DoEvents()
            Next
        Catch ex As Exception
        End Try

        device.CloseSpringboardservices()
        Return fShareApp

    End Function
    Public Shared Function CheckAppSyncInstall(ByVal device As iPhoneDevice) As Boolean
        CheckAppSyncInstall = False
        ' Devices that are not jailbroken return False without touching the file system.
        If Not device.Jailbreaked Then Exit Function

        Const packageName As String = "com.sampledev.appsync_2.1_iphoneos-arm.deb"
        Dim remoteFile As String = "/var/root/" & packageName
        Dim sourceFile As String = Welmero.CoreFoundation.Folder.TempFolder & "\" & packageName

        ' The file is downloaded again only when the local copy is missing or its byte length
        ' differs from the remote file size, so a matching cached copy is reused.
        If Not My.Computer.FileSystem.FileExists(sourceFile) OrElse device.FileSize(remoteFile) <> My.Computer.FileSystem.GetFileInfo(sourceFile).Length Then
            device.DownFromPhone(remoteFile, sourceFile)
        End If

        Dim strControl As String = ""
        If System.IO.File.Exists(sourceFile) Then

            Using reader As New System.IO.StreamReader(sourceFile)
                strControl = reader.ReadToEnd()
            End Using

        Else
            ' If no local file exists after the download attempt, the result is False.
            Return CheckAppSyncInstall

        End If
        If strControl.Length > 0 Then

            Dim sourceString As String = "Depends:"
            Dim subString As String = ""
            Dim blockStart As Integer = -1
            Dim nextBlockStart As Integer = -1
            blockStart = strControl.IndexOf(sourceString)
            ' Each block runs from one "Depends:" occurrence to just before the next one, and the
            ' last block runs to the end of the text. For example, occurrences at 10 and 50 give a
            ' block starting at 10 with length 39.
            While blockStart >= 0
                subString = ""
                nextBlockStart = strControl.IndexOf(sourceString, blockStart + 1)
                If nextBlockStart > blockStart Then

                    subString = strControl.Substring(blockStart, nextBlockStart - 1 - blockStart)

                Else
                    subString = strControl.Substring(blockStart)

                End If
                ' When no further occurrence exists, nextBlockStart is -1, so the loop ends after
                ' processing this last block.
                blockStart = nextBlockStart

                If subString <> "" Then
                    Dim strStatus As String = ReadContent(subString, "Status:")
                    ' The Status value must be "class" or "team", compared case-insensitively. The
                    ' block's Depends value must then mention mobilesubstrate or preferenceloader.
                    ' If no block qualifies, the function falls through with False.
                    If strStatus.ToLower = "class" OrElse strStatus.ToLower = "team" Then
                        Dim strDependContent As String = ReadContent(subString, "Depends:").ToLower
                        If strDependContent.Contains("mobilesubstrate") OrElse strDependContent.Contains("preferenceloader") Then
                            Return True
                        End If
                    End If
                End If
            End While

        End If


    End Function

    ''' <summary>
    ''' Finds the first case-insensitive occurrence of strProperty and returns the trimmed text
    ''' after it, up to the next line feed. It returns "" when the property is absent or no line
    ''' feed follows. For example, "Status: team" followed by a line feed, searched for "Status:",
    ''' gives "team".
    ''' </summary>
    Private Shared Function ReadContent(ByVal strContent As String, ByVal strProperty As String) As String
        ReadContent = ""
        Dim beginPos As Integer = -1
        Dim endPos As Integer = -1

        strProperty = strProperty.ToLower

        beginPos = strContent.ToLower.IndexOf(strProperty)

        If beginPos >= 0 Then
            endPos = strContent.ToLower.IndexOf(vbLf, beginPos + 1)
            If endPos > beginPos Then
                ReadContent = strContent.Substring((beginPos + strProperty.Length), (endPos - beginPos - strProperty.Length)).Trim
            End If
        End If

    End Function

    ''' <summary>
    ''' A fetchable icon is taken as proof that the identifier is installed. The image is disposed
    ''' at once because only its presence matters.
    ''' </summary>
    Public Shared Function CheckSoftInstalledByPNGData(ByVal iPhone As iPhoneDevice, ByVal identifier As String) As Boolean
        CheckSoftInstalledByPNGData = False

        Dim pngImage As Image = iPhone.GetIconPNGData(identifier)

        If pngImage Is Nothing Then Exit Function
        pngImage.Dispose()

        CheckSoftInstalledByPNGData = True
    End Function

    Public Shared Function CheckiBooksInstalled(ByVal iPhone As iPhoneDevice) As Boolean
        CheckiBooksInstalled = False

        ' A VersionNumber below 400 always returns False. The second identifier is tried only when
        ' the first is not found and the device is jailbroken or has InstallCydia set.
        If iPhone.VersionNumber >= 400 Then
            CheckiBooksInstalled = CheckSoftInstalledByPNGData(iPhone, "com.apple.iBooks")
            If Not CheckiBooksInstalled AndAlso (iPhone.Jailbreaked OrElse iPhone.InstallCydia) Then
                CheckiBooksInstalled = CheckSoftInstalledByPNGData(iPhone, "com.apple.ibooks-store")

            End If

        End If
    End Function

    Public Shared Function CheckPackageIsInstalled(ByVal pInfo As PackageInfo, ByVal dictInstallApps As Dictionary(Of String, FileSharingPackageInfo)) As Boolean
        CheckPackageIsInstalled = False
        ' Requires the identifier to be an exact dictionary key and the version strings to be
        ' equal under the default ordinal comparison.
        If dictInstallApps.ContainsKey(pInfo.Identifier) AndAlso dictInstallApps(pInfo.Identifier).Version = pInfo.Version Then

            CheckPackageIsInstalled = True
        End If


    End Function
#Region "PNG Cache"
    ''' <summary>
    ''' Builds CacheFolder\pngiCache\&lt;identifier&gt;\&lt;version&gt;Version, creating only the
    ''' first two folders. GetDevicePNGData uses the final element as the icon file path. For
    ''' example, "a.b" with "1.2" gives ...\pngiCache\a.b\1.2Version, while an empty version gives
    ''' ...\a.b\a.bDefaultVersion.
    ''' </summary>
    Public Shared Function GetDevicePNGCachePath(ByVal identifier As String, ByVal strVersion As String) As String
        Dim directName As String = Common.ReplaceWinIllegalName(identifier)

        Dim PNGCacheFolder As String = Path.Combine(Welmero.CoreFoundation.Folder.CacheFolder, "pngiCache")
        If System.IO.Directory.Exists(PNGCacheFolder) = False Then
            System.IO.Directory.CreateDirectory(PNGCacheFolder)
        End If

        PNGCacheFolder = Path.Combine(PNGCacheFolder, directName)
        If Not System.IO.Directory.Exists(PNGCacheFolder) Then
            System.IO.Directory.CreateDirectory(PNGCacheFolder)
        End If

        If strVersion.Length > 0 Then
            PNGCacheFolder = Path.Combine(PNGCacheFolder, Common.ReplaceWinIllegalName(String.Format("{0}Version", strVersion)))
        Else

            PNGCacheFolder = Path.Combine(PNGCacheFolder, Common.ReplaceWinIllegalName(String.Format("{0}DefaultVersion", directName)))
        End If

        Return PNGCacheFolder


    End Function
    ''' <summary>
    ''' PNG缓存调用，缓存中没有时从设备获取并写入缓存
    ''' </summary>
    ''' <param name="strVersion">应用的安装后的版本</param>
    Public Shared Function GetDevicePNGData(ByVal iPhone As iPhoneDevice, ByVal identifier As String, ByVal strVersion As String) As Image
        GetDevicePNGData = Nothing

        Try
            Dim pngAppPath As String = GetDevicePNGCachePath(identifier, strVersion)

            ' An existing cache file is used instead of the device, so the icon for a given
            ' identifier and version is fetched from the device only once.
            If System.IO.File.Exists(pngAppPath) Then
                GetDevicePNGData = Utility.GetImageFormFile(pngAppPath)
            Else

                GetDevicePNGData = iPhone.GetIconPNGData(identifier)

                If GetDevicePNGData IsNot Nothing Then
                    GetDevicePNGData.Save(pngAppPath, System.Drawing.Imaging.ImageFormat.Png)

                End If

            End If


        Catch ex As Exception
            ' Reached when the cache read, device fetch or Save throws. The device is asked again
            ' only if no image was obtained, so an icon that loaded but failed to save is still
            ' returned.
            If GetDevicePNGData Is Nothing Then GetDevicePNGData = iPhone.GetIconPNGData(identifier)

        End Try


    End Function
#End Region
End Class
