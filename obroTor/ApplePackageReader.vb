Imports System.IO
Imports System.Threading

Imports Welmero.CoreFoundation
Imports Welmero.Device

''' <summary>
''' Keeps an index of package files keyed by identifier (or name), version and path. Loading and
''' folder scans run on background threads, and FileSystemWatcher raises its events on thread-pool
''' threads, so listeners get every event off the UI thread and must marshal before touching
''' controls.
''' </summary>
Public Class ApplePackageReader
    Private DictSofts As Dictionary(Of String, FileSharingPackageInfo)

    Private threadPackHandler As Thread
    Private threadAddNewPacks As Thread

    Private _isLoaded As Boolean
    Private _isLoadComleted As Boolean

    Private sd As SoftManageDB
    Private _isQuerying As Boolean
    Private Shared objLock As Object = New Object()
    Private lstDirEx As List(Of String)
    Private lstWatchers As New List(Of FileSystemWatcher)

    ''' <summary>
    ''' Raised once per readable file during a load. The index counts files read so far against the
    ''' total found, e.g. 3 of 10.
    ''' </summary>
    Public Event PackageReload As PackageReloadEventHandler
    Public Event PackageAdd As PackageAddEventHandler
    ''' <summary>
    ''' Raised before IsLoadCompleted becomes True, so a handler that reads IsLoadCompleted still
    ''' sees False.
    ''' </summary>
    Public Event PackageReloadCompleted As PackageReloadCompletedEventHandler
    Public Event PackageRemoved As PackageRemovedEventHandler

    ''' <summary>
    ''' 添加新应用包裹事件
    ''' </summary>
    Public Delegate Sub PackageAddEventHandler(ByVal package As FileSharingPackageInfo)

    Public Delegate Sub PackageReloadCompletedEventHandler()

    ''' <summary>
    ''' 重新加载所有应用包裹事件
    ''' </summary>
    Public Delegate Sub PackageReloadEventHandler(ByVal package As FileSharingPackageInfo, ByVal index As Integer, ByVal PackagesCount As Integer)

    ''' <summary>
    ''' 删除指定应用包裹
    ''' </summary>
    Public Delegate Sub PackageRemovedEventHandler(ByVal lstPackages As List(Of FileSharingPackageInfo))

    Public Enum PackageSource
        ''' <summary>
        ''' The names of these values, not their numbers, are the keys of DictPackages.
        ''' </summary>
        iTunes = 1
        Others = 2
    End Enum

    Private Enum PackageQueryType
        All = 0
        ExceptiTunes = 1
        GroupBySource = 2
    End Enum

    ''' <summary>
    '''     获取所有应用包裹
    ''' </summary>
    ''' <value>所有应用包裹</value>
    Public ReadOnly Property Packages(Optional ByVal isiTunesExcept As Boolean = False) As List(Of FileSharingPackageInfo)
        Get
            If isiTunesExcept Then
                Return DirectCast(QueryPackages(PackageQueryType.ExceptiTunes), List(Of FileSharingPackageInfo))
            End If
            Return DirectCast(QueryPackages(PackageQueryType.All), List(Of FileSharingPackageInfo))
        End Get
    End Property

    ''' <summary>
    ''' 以字典集合形式返回[iTunes共享]与[第三方应用包裹]
    ''' </summary>
    ''' <value>key为PackageSource.iTunes或PackageSource.Others的名称，Value为List(Of FileSharingPackageInfo)</value>
    Public ReadOnly Property DictPackages() As Dictionary(Of String, List(Of FileSharingPackageInfo))
        Get
            ' The two keys are always present, even when a list is empty.
            Return DirectCast(QueryPackages(PackageQueryType.GroupBySource), Dictionary(Of String, List(Of FileSharingPackageInfo)))
        End Get
    End Property

    ''' <summary>
    '''     应用包是否已加载一次应用包数据
    ''' </summary>
    ''' <value>
    '''     true（已加载） false（未加载）
    ''' </value>
    Public ReadOnly Property IsLoaded As Boolean
        Get
            Return _isLoaded
        End Get
    End Property

    ''' <summary>
    '''     应用包是否已完成单次数据加载活动
    ''' </summary>
    ''' <value>
    '''     true（完成） false（未完成）
    ''' </value>
    Public ReadOnly Property IsLoadCompleted As Boolean
        Get
            Return _isLoadComleted
        End Get
    End Property

    ''' <summary>
    '''  检索手机中所有的应用包裹
    ''' </summary>
    ''' <param name="isReload">是否重新加载（检索）所有包裹</param>
    Public Sub Load(Optional ByVal isReload As Boolean = False)
        ' A call made while a load is still running is dropped by StartLoadThread, even with
        ' isReload True.
        If Not isReload AndAlso Me._isLoaded Then
            Return
        End If
        Me.StartLoadThread()
    End Sub

    ''' <summary>
    '''  添加新的应用包裹 并触发添加新应用包裹事件
    ''' </summary>
    ''' <param name="package">要添加的应用包裹</param>
    Public Sub AddPackage(ByVal package As FileSharingPackageInfo)
        If package Is Nothing Then
            Return
        End If

        ' The flag is read under the lock that QueryPackages holds while it copies DictSofts, so
        ' the package waits for that enumeration instead of changing the dictionary during it.
        SyncLock objLock
            If Me._isQuerying Then
                Return
            End If
        End SyncLock

        ' PinyinSort is set on the caller's object even if AddToDict then rejects it as a
        ' duplicate.
        If package.Name.Length > 0 Then
            package.PinyinSort = PinYinClass.MakePinYin(package.Name, PinYinOptions.FirstLetterOnly)
        End If

        ' No PackageAdd event for a duplicate key or a package with neither identifier nor name.
        If Not Me.AddToDict(package) Then
            Return
        End If

        RaiseEvent PackageAdd(package)
    End Sub

    ''' <summary>
    ''' 移除软件包
    ''' </summary>
    Public Function RemovePackage(ByVal packInfo As FileSharingPackageInfo) As Object
        Dim removed As Boolean = False
        Dim lstPackages As List(Of FileSharingPackageInfo)

        lstPackages = New List(Of FileSharingPackageInfo)
        lstPackages.Add(packInfo)
        removed = Me.RemovePackage(lstPackages)
        lstPackages.Clear()
        lstPackages = Nothing

        ' The Boolean result is boxed, since this overload returns Object.
        Return removed
    End Function

    ''' <summary>
    ''' 移除包裹
    ''' </summary>
    Public Function RemovePackage(ByVal lstPackages As List(Of FileSharingPackageInfo)) As Boolean
        Dim removed As Boolean = False
        For Each package As FileSharingPackageInfo In lstPackages
            Dim key As String = ""
            ' A package with neither identifier nor name gets an empty key and is never removed.
            If package.Identifier.Length > 0 Then
                key = package.Identifier + HiddenStrings.Table.GetString(542) + package.Version + HiddenStrings.Table.GetString(548) + package.PackagePath
            Else
                ' 对于非正常安装包裹的处理方式
                If package.Name.Length > 0 Then
                    key = package.Name + HiddenStrings.Table.GetString(554) + package.Version + HiddenStrings.Table.GetString(560) + package.PackagePath
                End If
            End If

            SyncLock objLock
                If key.Length > 0 AndAlso Me.DictSofts.ContainsKey(key) Then
                    Me.DictSofts.Remove(key)
                    removed = True
                End If
            End SyncLock
        Next

        ' Raised with the whole input list, even when no entry matched.
        RaiseEvent PackageRemoved(lstPackages)

        Return removed
    End Function

    Private Sub WatchFolder(ByVal path As String)
        ' A folder already watched gets no second pair of watchers.
        If Not Directory.Exists(path) OrElse Me.lstWatchers.Exists(Function(w) w.Path = path) Then
            Return
        End If

        ' Both watchers are kept in lstWatchers. Deletions are handled on both, each filter on its
        ' own watcher, top level only; the first also handles additions and renames (below).
        Dim watcher As New FileSystemWatcher(path)
        watcher.Filter = HiddenStrings.Table.GetString(566)
        watcher.IncludeSubdirectories = False
        watcher.EnableRaisingEvents = True
        RemoveHandler watcher.Deleted, AddressOf OnPackageFileDeleted
        AddHandler watcher.Deleted, AddressOf OnPackageFileDeleted

        Dim watcher2 As New FileSystemWatcher(path)
        watcher2.Filter = HiddenStrings.Table.GetString(580)
        watcher2.IncludeSubdirectories = False
        watcher2.EnableRaisingEvents = True
        RemoveHandler watcher2.Deleted, AddressOf OnPackageFileDeleted
        AddHandler watcher2.Deleted, AddressOf OnPackageFileDeleted
        ' A package copied or moved into the folder is added; a renamed one leaves its old path as
        ' a deleted one does.
        AddHandler watcher.Created, AddressOf OnPackageFileAdded
        AddHandler watcher.Changed, AddressOf OnPackageFileAdded
        AddHandler watcher.Renamed, AddressOf OnPackageFileRenamed
        Me.lstWatchers.AddRange({watcher, watcher2})
    End Sub

    Private Sub OnPackageFileRenamed(ByVal sender As Object, ByVal e As RenamedEventArgs)
        Me.OnPackageFileDeleted(sender, New FileSystemEventArgs(WatcherChangeTypes.Deleted, Path.GetDirectoryName(e.OldFullPath), Path.GetFileName(e.OldFullPath)))
        Me.OnPackageFileAdded(sender, e)
    End Sub

    Private Sub OnPackageFileAdded(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        Try
            Me.AddPackage(PackageInfoReader.GetPackageInfo(e.FullPath))
        Catch ex As Exception
            Common.Log(ex.ToString())
        End Try
    End Sub

    Private Sub OnPackageFileDeleted(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        Dim info As FileSharingPackageInfo = Nothing
        ' A file that can no longer be read is looked up among the listed packages by its path.
        info = PackageInfoReader.GetPackageInfo(e.FullPath)
        If info Is Nothing Then info = Me.Packages.Find(Function(p) p.PackagePath = e.FullPath)

        If info IsNot Nothing Then
            info.PackagePath = e.FullPath
            Me.RemovePackage(info)
        End If
        info = Nothing
    End Sub

    ''' <summary>
    ''' 获取需要排除的文件夹目录
    ''' </summary>
    Private Function GetDownloadFolders() As List(Of String)
        Dim lstDir As New List(Of String)
        ' The folder list is cached in lstDirEx. LoadNewFolders uses it to skip folders the load
        ' already covers, and it is only assigned here.
        If (Me.lstDirEx Is Nothing OrElse Me.lstDirEx.Count = 0) Then
            ' Trimmed of a trailing backslash, so "D:\Soft\" becomes "D:\Soft"; the case is kept, as
            ' file systems may tell it apart.
            Dim str As String = IniSettingCommon.GetDownloadSoftFolder().TrimEnd({"\"c})
            If str.Length > 0 AndAlso Not lstDir.Contains(str) Then
                lstDir.Add(str)
            End If
            Me.lstDirEx = lstDir
        End If
        Return lstDir
    End Function

    Private Sub StartLoadThread()
        ' Stopped is tested as a bit flag because ThreadState can combine values such as
        ' Background. Any thread not yet stopped blocks a new load.
        If Me.threadPackHandler IsNot Nothing AndAlso (Me.threadPackHandler.ThreadState And System.Threading.ThreadState.Stopped) <> System.Threading.ThreadState.Stopped Then
            Return
        End If

        Try
            Me.threadPackHandler = New Thread(AddressOf LoadPackages)
            Me.threadPackHandler.IsBackground = True
            Me.threadPackHandler.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Function QueryPackages(ByVal queryType As PackageQueryType) As Object
        Dim result As Object = New Object()

        ' Holds the lock for the whole enumeration below, so AddPackage, removals and reloads wait
        ' for it. The flag is cleared after the Select, so an exception in a case would leave it set.
        SyncLock objLock
            _isQuerying = True

        Select Case queryType
            Case PackageQueryType.All
                Dim lst As New List(Of FileSharingPackageInfo)
                For Each packInfo As FileSharingPackageInfo In DictSofts.Values
                    lst.Add(packInfo)
                Next
                result = lst
                lst = Nothing

            Case PackageQueryType.ExceptiTunes
                Dim TunesPath As String = IniSetting.GetiTunesFolder().ToLower().TrimEnd({"\"c})
                Dim iTunesApp As String = Folder.iTunesMobileApplications.ToLower().TrimEnd({"\"c})
                Dim lst As New List(Of FileSharingPackageInfo)
                Dim sb As New System.Text.StringBuilder
                For Each packInfo As FileSharingPackageInfo In DictSofts.Values
                    ' Only the direct parent folder is compared. A package in a subfolder of the
                    ' iTunes folder counts as Others.
                    sb.Append(Path.GetDirectoryName(packInfo.PackagePath).ToLower().TrimEnd({"\"c})) ' 此方法将（带文件名）路径转为文件夹
                    If sb.ToString() <> iTunesApp AndAlso sb.ToString() <> TunesPath Then
                        lst.Add(packInfo)
                    End If
                    sb.Remove(0, sb.Length)
                Next
                result = lst
                lst = Nothing

            Case PackageQueryType.GroupBySource
                Dim dict As New Dictionary(Of String, List(Of FileSharingPackageInfo))
                Dim lstiTunesApp As New List(Of FileSharingPackageInfo)
                Dim lstOtherApp As New List(Of FileSharingPackageInfo)
                Dim sb As New System.Text.StringBuilder
                Dim TunesPath As String = IniSetting.GetiTunesFolder().ToLower().TrimEnd({"\"c})
                Dim iTunesApp As String = Folder.iTunesMobileApplications.ToLower().TrimEnd({"\"c})
                For Each packInfo As FileSharingPackageInfo In DictSofts.Values
                    sb.Append(Path.GetDirectoryName(packInfo.PackagePath).ToLower().TrimEnd({"\"c})) ' 此方法将（带文件名）路径转为文件夹
                    If sb.ToString() = iTunesApp OrElse sb.ToString() = TunesPath Then
                        lstiTunesApp.Add(packInfo)
                    Else
                        lstOtherApp.Add(packInfo)
                    End If
                    sb.Remove(0, sb.Length)
                Next

                dict.Add(PackageSource.iTunes.ToString(), lstiTunesApp)
                dict.Add(PackageSource.Others.ToString(), lstOtherApp)
                result = dict
        End Select

            _isQuerying = False
        End SyncLock

        Return result
    End Function

    Private Sub LoadPackages()
        Try
            ' Both flags are reset first, so readers see an unfinished load as soon as the thread
            ' starts.
            If Me._isLoaded Then
                Me._isLoaded = False
            End If

            If Me._isLoadComleted Then
                Me._isLoadComleted = False
            End If

            SyncLock objLock
                If Me.DictSofts IsNot Nothing Then
                    Me.ClearPackages()
                End If

                ' A fresh dictionary replaces the old one. Anything added by AddPackage before this
                ' point is lost on reload.
                Me.DictSofts = New Dictionary(Of String, FileSharingPackageInfo)
            End SyncLock
            Dim lstDir As List(Of String) = Me.GetDownloadFolders()
            Dim lstPackageFiles As New List(Of String)

            For Each folderPath As String In lstDir
                Try
                    If Directory.Exists(folderPath) Then
                        Me.WatchFolder(folderPath)
                        ' Only top-level files matching the two patterns are found; a pattern that is
                        ' Nothing is left out, and with none every file is read. A folder that fails
                        ' is logged and skipped.
                        lstPackageFiles.AddRange(My.Computer.FileSystem.GetFiles(folderPath, FileIO.SearchOption.SearchTopLevelOnly, {HiddenStrings.Table.GetString(594), HiddenStrings.Table.GetString(608)}.Where(Function(p) p IsNot Nothing).ToArray()))
                    End If
                Catch ex As Exception
                    Common.Log("加载包裹中获取到的文件夹" + ex.Message)
                End Try
            Next

            Dim packageCount As Integer = 0

            For Each file As String In lstPackageFiles
                Dim packInfo As FileSharingPackageInfo = Nothing
                Try
                    packInfo = PackageInfoReader.GetPackageInfo(file)

                    ' A file that throws here, including a null result, is skipped with no
                    ' progress event and no count.
                    If packInfo.PackagePath.Length <> 0 Then
                        Dim name As String = packInfo.Name
                        If name.Length > 0 Then
                            packInfo.PinyinSort = PinYinClass.MakePinYin(name, PinYinOptions.FirstLetterOnly)
                        End If
                        Me.AddToDict(packInfo)
                        packageCount += 1

                        RaiseEvent PackageReload(packInfo, packageCount, lstPackageFiles.Count)
                    Else
                        ' Counted without an event so the index still moves toward the total.
                        packageCount += 1
                    End If
                Catch ex As Exception
                End Try
            Next

            RaiseEvent PackageReloadCompleted()

            If Not Me._isLoadComleted Then
                Me._isLoadComleted = True
            End If
            Me._isLoaded = True
            lstPackageFiles.Clear()
            lstPackageFiles = Nothing
            lstDir.Clear()
            lstDir = Nothing
        Catch err As Exception
            Common.Log(err.Message)
            RaiseEvent PackageReloadCompleted()

            If Not Me._isLoaded Then
                Me._isLoaded = True
            End If
            Me._isLoadComleted = True
        End Try
    End Sub

    Private Sub ClearPackages()
        Me.DictSofts.Clear()
        Me.DictSofts = Nothing
    End Sub

    ''' <summary>
    ''' Returns False when the key is empty or already present. The first package with a given key
    ''' is kept.
    ''' </summary>
    Private Function AddToDict(ByRef package As FileSharingPackageInfo) As Boolean
        Dim added As Boolean = False
        Dim key As String = ""
        Dim identifier As String = package.Identifier

        If identifier.Length > 0 Then
            key = identifier + HiddenStrings.Table.GetString(632) + package.Version + HiddenStrings.Table.GetString(638) + package.PackagePath
        ElseIf package.Name.Length > 0 Then
            key = package.Name + HiddenStrings.Table.GetString(644) + package.Version + HiddenStrings.Table.GetString(650) + package.PackagePath
        End If

        SyncLock objLock
            If key.Length > 0 AndAlso Not Me.DictSofts.ContainsKey(key) Then
                Me.DictSofts.Add(key, package)
                added = True
            End If
        End SyncLock

        Return added
    End Function

    Public Sub AddNewFolders(ByVal lstFolders As List(Of String))
        Try
            ' A running scan is aborted, and any folders it had not reached are not scanned by the
            ' new call.
            If Me.threadAddNewPacks IsNot Nothing AndAlso Me.threadAddNewPacks.ThreadState <> System.Threading.ThreadState.Stopped Then
                Me.threadAddNewPacks.Abort()
            End If
        Catch ex As Exception
        End Try
        Me.threadAddNewPacks = New Thread(AddressOf LoadNewFolders)

        Me.threadAddNewPacks.IsBackground = True
        Me.threadAddNewPacks.Start(lstFolders)
    End Sub

    Private Sub LoadNewFolders(ByVal folders As Object)
        Dim packInfo As FileSharingPackageInfo = Nothing
        Try
            ' Each path is looked up in lstDirEx as given, not trimmed. Folders are
            ' watched for deletions even if they do not exist yet, though WatchFolder ignores
            ' missing ones.
            For Each folderPath As String In DirectCast(folders, List(Of String))
                If folderPath.Length > 0 AndAlso Not Me.lstDirEx.Contains(folderPath) Then
                    Me.WatchFolder(folderPath)
                    Dim lstFile As New List(Of String)

                    Try
                        If Directory.Exists(folderPath) Then
                            lstFile.AddRange(My.Computer.FileSystem.GetFiles(folderPath, FileIO.SearchOption.SearchTopLevelOnly, {HiddenStrings.Table.GetString(656), HiddenStrings.Table.GetString(670)}.Where(Function(p) p IsNot Nothing).ToArray()))
                        End If
                    Catch ex As Exception
                        Common.Log("AddNewFolders函数发生错误:" + ex.Message)
                    End Try

                    If lstFile.Count > 0 Then
                        For Each file As String In lstFile
                            packInfo = PackageInfoReader.GetPackageInfo(file)
                            If packInfo IsNot Nothing Then
                                ' Goes through AddPackage, so a file waits for a query that runs
                                ' and is skipped if its key already exists.
                                Me.AddPackage(packInfo)
                                packInfo = Nothing
                            End If
                        Next
                    End If
                End If
            Next
        Catch err As Exception
            Common.Log(err.ToString())
        End Try
    End Sub
End Class
