' Handles the download manager's progress and completion events for the software grid. Each event
' is moved onto the UI thread, matched to the grid row whose tagged download item has the same
' task ID, and shown in that row's status. A finished .ipa or .solf file is read into package info
' and added to the package dictionaries and the grid. It may also trigger a sound, a notification
' popup and an install on the current download device. Items with a source address go onto a
' shared queue that one background worker drains, reporting the resolved address of uncracked
' packages; the queue and the worker field are guarded by one lock.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class MainForm
    Inherits tbBaseGuiForm
    ''' <summary>
    ''' When set, adding packages to the grid also refreshes the device-select button text.
    ''' </summary>
    Private _SoftManager As tbDataGridViewEX
    ''' <summary>
    ''' Packages keyed by identifier; AddPackage checks it so each identifier reaches the grid at
    ''' most once, and a later package with the same identifier is ignored.
    ''' </summary>
    Private _dicPackage As New Dictionary(Of String, FileSharingPackageInfo)
    ''' <summary>
    ''' Kept so a new sound thread starts only when none exists or the previous one has stopped.
    ''' </summary>
    Private _DownloadCompleteSoundThread As Thread
    ''' <summary>
    ''' Popup reused through refreshContent while one is already open.
    ''' </summary>
    Private _DownloadNotifyForm As DownloadNotifyForm
    ''' <summary>
    ''' Each row carries its MultiThreadDownloadItem in Tag; both event handlers find rows by
    ''' comparing task IDs.
    ''' </summary>
    Private _SoftDataGridView As tbDataGridView
    ''' <summary>
    ''' Worker that drains _CanInstallQueue; it is set by the completion handler and cleared by the
    ''' worker itself, both under the queue's lock.
    ''' </summary>
    Private _InstallAppThread As Thread
    ''' <summary>
    ''' Pairs a finished download with its parsed package; the queue object is also the lock for
    ''' itself and _InstallAppThread.
    ''' </summary>
    Private _CanInstallQueue As New Queue(Of KeyValuePair(Of MultiThreadDownloadItem, FileSharingPackageInfo))

    ''' <summary>
    ''' Shows live progress for a running download. Invoke blocks the download thread until this UI
    ''' update finishes.
    ''' </summary>
    Private Sub _DownManage_BeginDownload(ByVal sender As Object, ByVal e As CoreFoundation.MultiThreadDownloadEventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New MultiThreadDownloadHandler(AddressOf _DownManage_BeginDownload), sender, e)
        Else
            If Me Is Nothing OrElse Me.IsDisposed Then
                Return
            End If
            Try
                Dim item As MultiThreadDownloadItem = sender
                ' Progress for an item of unknown size is ignored, so its row keeps its earlier
                ' text.
                If item.ItemInfo.ResourceSize = 0 Then
                    Exit Sub
                End If
                For Each row As DataGridViewRow In Me._SoftDataGridView.Rows
                    Dim rowItem As MultiThreadDownloadItem = row.Tag
                    If rowItem.ItemInfo.TaskID = item.ItemInfo.TaskID Then
                        Me._SoftDataGridView.SuspendLayout()
                        ' Shows the name with bytes so far over the total; the total is left out
                        ' while the current length is zero or below.
                        row.Cells("m_cImageStyle").Value = rowItem.ItemInfo.Name & "[" & Utility.FormatFileSize(e.CurPosition) & "/" _
                            & IIf(e.CurrentLength <= 0, "", Utility.FormatFileSize(e.ResourceSize))

                        ' A negative remaining time means unknown and leaves the time cell empty;
                        ' the speed gets a per-second suffix.
                        SetDownloadRowStatus(row, Status.Download, e.Progress, Utility.FormatFileSize(e.Speed) & "/S", _
                                         CStr(IIf(e.LeftTime < 0, "", SecondToTime(CInt(e.LeftTime)))), "")
                        Me._SoftDataGridView.ResumeLayout()
                        ' A task ID maps to one row, so the search stops at the first match.
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Sets a row's final state: cancelled items become waiting or paused, fully received ones
    ''' complete, and the rest failed or paused.
    ''' </summary>
    Private Sub _DownManage_CompletedDownload(ByVal sender As Object, ByVal e As CoreFoundation.MultiThreadDownloadCompletedEventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New MultiThreadDownloadCompletedHandler(AddressOf _DownManage_CompletedDownload), sender, e)
        Else
            If Me Is Nothing OrElse Me.IsDisposed Then
                Return
            End If
            Try
                Dim item As MultiThreadDownloadItem = sender
                For Each row As DataGridViewRow In Me._SoftDataGridView.Rows
                    Dim rowItem As MultiThreadDownloadItem = row.Tag
                    If rowItem.ItemInfo.TaskID = item.ItemInfo.TaskID Then
                        ' A cancelled item that is still in the manager's waiting list shows as
                        ' waiting rather than paused.
                        If e.Cancel Then
                            'Cancel
                            If Me._DownManage.WaitingList.Contains(rowItem) Then
                                SetDownloadRowStatus(row, Status.DownloadWaiting, e.Progress, "", "", "")
                            Else
                                SetDownloadRowStatus(row, Status.Pause, e.Progress, "", "", "")
                            End If
                        Else
                            ' Complete only when the size is known and reached; ResourceSize 100
                            ' with CurPosition 100 passes, while ResourceSize 0 always takes the
                            ' failure branch.
                            If (Not e.Cancel) AndAlso (e.ResourceSize > 0 AndAlso e.CurPosition >= e.ResourceSize) Then
                                ' Lower-cased so .IPA and .ipa are treated alike.
                                Dim ext As String = Path.GetExtension(item.ItemInfo.FilePath).ToLower
                                Dim strErr As String = ""
                                Dim pkg As FileSharingPackageInfo = Nothing
                                If System.IO.File.Exists(item.ItemInfo.FilePath) Then
                                    If (ext = ".ipa" OrElse ext = ".solf") Then
                                        ' pkg stays Nothing for a missing file or other extension,
                                        ' which drops the package name and icon from the popup and
                                        ' skips the add and install steps.
                                        pkg = PackageInfoReader.GetPackageInfo(item.ItemInfo.FilePath)
                                        ' Only items with a source address are queued for link reporting.
                                        ' The cracked status is resolved first because
                                        ' DoInstallQueue reports only packages whose CrackedInfo
                                        ' is None.
                                        If Len(item.ItemInfo.SourceUrl) > 0 Then
                                            If pkg.CrackedInfo = CrakedInfo.Unknown Then
                                                ' Stored on the package so the worker reads the
                                                ' resolved value instead of Unknown.
                                                pkg.CrackedInfo = pkg.GetCrakedStatus(False)
                                            End If
                                            Dim o As New KeyValuePair(Of MultiThreadDownloadItem, FileSharingPackageInfo)(item, pkg)
                                            SyncLock _CanInstallQueue
                                                ' KeyValuePair compares by its key and value, so the
                                                ' same item and package pair is not queued twice.
                                                If Not _CanInstallQueue.Contains(o) Then
                                                    _CanInstallQueue.Enqueue(o)
                                                End If
                                                ' Only one queue worker runs at a time. A new one
                                                ' starts only when none exists or the last has
                                                ' stopped; the worker clears the field under this
                                                ' lock when it finds the queue empty.
                                                If _InstallAppThread Is Nothing OrElse _InstallAppThread.ThreadState = System.Threading.ThreadState.Stopped Then
                                                    _InstallAppThread = New Thread(AddressOf DoInstallQueue)
                                                    _InstallAppThread.IsBackground = True
                                                    _InstallAppThread.Start()
                                                End If
                                            End SyncLock
                                        End If
                                    Else
                                        ' The row is still marked complete below, with this text
                                        ' as its error.
                                        strErr = "不是有效的文件扩展名!"
                                    End If
                                Else
                                    strErr = "下载好的文件不存在"
                                End If
                                Me._SoftDataGridView.SuspendLayout()
                                ' Once finished, the row shows the name and total size only.
                                row.Cells("m_cImageStyle").Value = rowItem.ItemInfo.Name & "[" & IIf(e.CurrentLength <= 0, "", Utility.FormatFileSize(e.ResourceSize))
                                ' Progress -1 is passed for the complete state.
                                SetDownloadRowStatus(row, Status.Complete, -1, "", "", strErr)
                                Me._SoftDataGridView.ResumeLayout()
                                If IniSetting.GetSoundValue Then
                                    ' Tests the Stopped flag bitwise, so a stopped thread with
                                    ' other state bits set still counts as stopped.
                                    If Me._DownloadCompleteSoundThread Is Nothing OrElse (Me._DownloadCompleteSoundThread.ThreadState And System.Threading.ThreadState.Stopped) = System.Threading.ThreadState.Stopped Then
                                        Me._DownloadCompleteSoundThread = New Thread(AddressOf PlaySoundThread)
                                        Me._DownloadCompleteSoundThread.IsBackground = True
                                        Me._DownloadCompleteSoundThread.Start()
                                    End If
                                End If
                                If IniSetting.GetFormValue Then
                                    ' CheckFormExist returning Nothing means no popup is open, so
                                    ' a new one is created; otherwise the stored popup is
                                    ' refreshed.
                                    If Common.CheckFormExist(GetType(DownloadNotifyForm)) Is Nothing Then
                                        Me._DownloadNotifyForm = New DownloadNotifyForm(Me, Me.Language, If(pkg IsNot Nothing AndAlso pkg.Name.Length > 0, pkg.Name, item.ItemInfo.Name), Utility.FormatFileSize(item.ItemInfo.ResourceSize) _
                                                                                        , If(pkg IsNot Nothing, pkg.AppIcon, Nothing))
                                        ' Places the popup in the bottom-right corner of the
                                        ' primary screen's working area, 3 pixels above its bottom
                                        ' edge.
                                        Me._DownloadNotifyForm.Location = New Point(Screen.PrimaryScreen.WorkingArea.Right - Me._DownloadNotifyForm.Width, Screen.PrimaryScreen.WorkingArea.Bottom - Me._DownloadNotifyForm.Height - 3)
                                        Me._DownloadNotifyForm.TopMost = True
                                        ' Show is not modal, so this handler, and the download
                                        ' thread waiting on Invoke, go on while the popup is open.
                                        Me._DownloadNotifyForm.Show()
                                    Else
                                        ' Shows the package name when it has one, else the
                                        ' download name.
                                        Me._DownloadNotifyForm.refreshContent(If(pkg IsNot Nothing AndAlso pkg.Name.Length > 0, pkg.Name, item.ItemInfo.Name), Utility.FormatFileSize(item.ItemInfo.ResourceSize), If(pkg IsNot Nothing, pkg.AppIcon, Nothing))
                                    End If
                                End If
                                If Not pkg Is Nothing Then
                                    ' Added before any install so the grid and package
                                    ' dictionaries already list it.
                                    Me.AddPackage(pkg)
                                    ' Installing is considered only while a download device is
                                    ' selected.
                                    If Not Me.m_downloadDevice Is Nothing Then
                                        Dim bolNeedInstall As Boolean = False
                                        If IniSetting.GetAutoInstallValue() Then
                                            bolNeedInstall = True
                                        Else
                                            ' Without auto install, a package installs only when
                                            ' an install task is recorded for its path and the
                                            ' connected device; only that device's task is deleted,
                                            ' as the install goes only there.
                                            Dim alIPhoneIdentifier As List(Of String) = Database.Get_InstallTask_PhoneIdentifier_ByFilePath(pkg.PackagePath)
                                            If alIPhoneIdentifier.Contains(Me.m_downloadDevice.DeviceIdentifier) Then 'bolFromInstallTask
                                                bolNeedInstall = True
                                                Database.Delete_InstallTask(pkg.Identifier, Me.m_downloadDevice.DeviceIdentifier)
                                            End If
                                        End If
                                        If bolNeedInstall Then
                                            ' A device with no helper entry makes this lookup
                                            ' throw, which the outer catch logs.
                                            Dim iih As iPhoneInstallHelper = _dicInstallHelper(Me.m_downloadDevice.DeviceIdentifier)
                                            Dim al As New List(Of FileSharingPackageInfo)
                                            al.Add(pkg)
                                            ' Records the target device in the row's device cell
                                            ' tag before the install starts.
                                            row.Cells("m_cDevice").Tag = Me.m_downloadDevice
                                            iih.StartToInstallApp(al)
                                        End If

                                    End If

                                End If
                            Else
                                Me._SoftDataGridView.SuspendLayout()
                                ' A cancel caused by an exception leaves the row paused; any other
                                ' unfinished end marks it failed.
                                If Not e.ExceptionCancle Then
                                    SetDownloadRowStatus(row, Status.Fail, e.Progress, "", "", "")
                                Else
                                    SetDownloadRowStatus(row, Status.Pause, e.Progress, "", "", "")
                                End If
                                Me._SoftDataGridView.ResumeLayout()
                            End If
                        End If
                        Exit For
                    End If
                Next
            Catch ex As Exception
                ' Prefixed with the handler name so log entries show where the error came from.
                Common.Log("DownManage_CompletedDownload" & ex.ToString)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Plays the completion sound on its own thread, first extracting the embedded wave resource to
    ''' a temp file when that file is missing.
    ''' </summary>
    Private Sub PlaySoundThread()
        Try
            ' Lives in the system temp directory and is written only when absent, so later plays
            ' reuse the same file.
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath, "download_complete.wav")
            If Not Directory.Exists(Folder.TempFolder) Then Directory.CreateDirectory(Folder.TempFolder)
            If Not File.Exists(path) Then
                Dim bByteResource As Byte()
                Using res As Stream = My.Resources.download_complete
                    ' Buffer sized to the whole resource stream.
                    bByteResource = New Byte(CInt(res.Length - 1)) {}
                    res.Read(bByteResource, 0, bByteResource.Length)
                End Using
                Using fsDestination As FileStream = New FileStream(path, FileMode.Create, FileAccess.Write)
                    fsDestination.Write(bByteResource, 0, bByteResource.Length)
                End Using
            End If
            ' Any error is swallowed, so the thread just ends without sound.
            PlaySound(path, IntPtr.Zero, 131075UI)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Drains the queue one entry at a time, holding the lock only to dequeue, so the network work
    ''' runs unlocked and the completion handler can keep adding entries.
    ''' </summary>
    Private Sub DoInstallQueue()
        Do
            Dim entry As KeyValuePair(Of MultiThreadDownloadItem, FileSharingPackageInfo)
            SyncLock _CanInstallQueue
                If _CanInstallQueue.Count = 0 Then
                    ' Cleared under the same lock the completion handler checks, so an entry added
                    ' after this point starts a fresh worker.
                    _InstallAppThread = Nothing
                    Exit Do
                End If
                entry = _CanInstallQueue.Dequeue
            End SyncLock
            Try
                Dim item As MultiThreadDownloadItem = entry.Key
                Dim url As String = item.ItemInfo.Url
                Dim realurl As String = item.ItemInfo.SourceUrl
                If realurl.Length > 0 Then
                    Dim ns As NetDiskSource = Common.GetNetDiskSource(realurl)
                    ' The source address replaces the download URL only when GetNetDiskSource maps
                    ' it to something other than Other.
                    If ns <> NetDiskSource.Other Then url = realurl
                End If
                ' Skipped entries are already dequeued and are not retried.
                If Len(url) = 0 Then Continue Do
                ' Entries whose URL contains any of these markers are dropped without being
                ' reported.
                If url.Contains("url_filter_1") Then Continue Do
                If url.Contains("url_filter_2") Then Continue Do
                If url.Contains("url_filter_3") Then Continue Do
                If url.Contains("url_filter_4") Then Continue Do
                Dim pkg As FileSharingPackageInfo = entry.Value
                If pkg Is Nothing Then Continue Do
                ' Reported only when the package has an identifier and its cracked status is None.
                If pkg.Identifier.Length > 0 AndAlso pkg.CrackedInfo = CrakedInfo.None Then
                    ' The resolved address is logged and then uploaded with the package.
                    url = Me.GetRealCodeUrl(url)
                    Common.Log("当前下载文件真实地址:" & url.ToString)
                    HtmlHelper.UploadObroTorSoftDownloadUrl(pkg, url)
                End If
            Catch ex As Exception
                ' Logged per entry so the loop goes on with the next one.
                Common.Log(ex.ToString)
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Pushes packages into each tbDataGridViewEX on the software panel; the match is by exact type
    ''' name, so subclasses are not included.
    ''' </summary>
    Private Sub AddPackagesToGrid(ByVal dicPackages As Dictionary(Of String, FileSharingPackageInfo))
        If Not dicPackages Is Nothing AndAlso dicPackages.Count > 0 Then
            For Each c As Control In Me.pnlSoft.Controls
                If String.Compare(c.GetType.Name, "tbDataGridViewEX") = 0 Then
                    CType(c, tbDataGridViewEX).AddItemToDatagridview(dicPackages, True)
                End If
            Next
        End If
        ' Runs even when the dictionary is empty or Nothing.
        If Not Me._SoftManager Is Nothing Then Me.UpdateBtnSelectDeviceText()
    End Sub


    ''' <summary>
    ''' The first package seen for an identifier wins; the path-keyed m_dicSoftPackage entry is
    ''' written only in that case.
    ''' </summary>
    Private Sub AddPackage(ByVal pkg As FileSharingPackageInfo)
        Dim identifier As String = pkg.Identifier
        If Not Me._dicPackage.ContainsKey(identifier) Then
            Me._dicPackage.Add(identifier, pkg)
            Me.m_dicSoftPackage(pkg.PackagePath) = pkg
            ' Wrapped in a one-entry dictionary because AddPackagesToGrid takes a dictionary.
            Dim di As New Dictionary(Of String, FileSharingPackageInfo)
            di.Add(identifier, pkg)
            Me.AddPackagesToGrid(di)
            di.Clear()
            di = Nothing
        End If
    End Sub

End Class
