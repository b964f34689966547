Imports KPlugin
Imports System.IO
Imports System.Threading
Imports Welmero.CoreFoundation
Imports Welmero.CoreFoundation.Other
Imports Welmero.Components

Partial Public Class MainForm
    Inherits tbBaseGuiForm

    ''' <summary>
    ''' These threads, and _CopyVideoDic below, are only torn down here in BeforeFormClose. A thread
    ''' that is still alive at close is aborted, and a finished or never-started one is skipped.
    ''' </summary>
    Private convertThread As Thread
    Private appDownloadThread As Thread
    Private inPackageThread As Thread
    Private moveVideoThread As Thread
    Private _CopyVideoDic As Dictionary(Of String, FileSharingPackageInfo)
    Private filesharingThread As Thread
    Private searchSuggestionThread As Thread

    ''' <summary>
    ''' Builds a fresh download manager on every call. It caps concurrent downloads from
    ''' GetMaxDownloadCount, binds the downloaded-items grid, and routes the manager's task and item
    ''' events to this form's handlers.
    ''' </summary>
    Private Sub InitDownloadManager()
        _DownManage = New MultiThreadDownload()
        _DownManage.MaxDownloadCount = GetMaxDownloadCount()
        PointDownloadGrid(lstDownloaded)

        RemoveHandler _DownManage.TaskAdd, AddressOf OnTaskAdd
        AddHandler _DownManage.TaskAdd, AddressOf OnTaskAdd
        RemoveHandler _DownManage.TaskUpdate, AddressOf OnTaskUpdate
        AddHandler _DownManage.TaskUpdate, AddressOf OnTaskUpdate
        RemoveHandler _DownManage.TaskDelete, AddressOf OnTaskDelete
        AddHandler _DownManage.TaskDelete, AddressOf OnTaskDelete
        RemoveHandler _DownManage.TaskExist, AddressOf OnTaskExist
        AddHandler _DownManage.TaskExist, AddressOf OnTaskExist
        RemoveHandler _DownManage.DownloadItemCallBack, AddressOf OnDownloadItemCallBack
        AddHandler _DownManage.DownloadItemCallBack, AddressOf OnDownloadItemCallBack
        RemoveHandler _DownManage.DownloadItemCompleted, AddressOf OnDownloadItemCompleted
        AddHandler _DownManage.DownloadItemCompleted, AddressOf OnDownloadItemCompleted
    End Sub

    ''' <summary>
    ''' RemoveHandler runs before AddHandler, so calling this again for the same grid still leaves
    ''' exactly one subscription. Without it, each call would add another and OnDeleteItemCompleted
    ''' would fire once per call.
    ''' </summary>
    Private Sub AttachDataGridViewEvents(ByVal dgv As tbDataGridViewEX)
        RemoveHandler dgv.DeleteItemCompleted, AddressOf OnDeleteItemCompleted
        AddHandler dgv.DeleteItemCompleted, AddressOf OnDeleteItemCompleted
    End Sub

    ''' <summary>
    ''' Uses the same remove-then-add pattern, so repeated calls for one helper never make the
    ''' install handlers run more than once per event.
    ''' </summary>
    Private Sub AttachInstallHelperEvents(ByVal helper As iPhoneInstallHelper)
        RemoveHandler helper.InstallStateChanged, AddressOf OnInstallStateChanged
        AddHandler helper.InstallStateChanged, AddressOf OnInstallStateChanged
        RemoveHandler helper.InstallFinished, AddressOf OnInstallFinished
        AddHandler helper.InstallFinished, AddressOf OnInstallFinished
    End Sub

    ''' <summary>
    ''' Windows shutdown, Task Manager, an unspecified reason, or an already-set _IsClose let the
    ''' close go ahead without asking. Every other close asks ExitForm which action to take.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.WindowsShutDown Then
            Return
        End If
        If e.CloseReason = CloseReason.TaskManagerClosing OrElse e.CloseReason = CloseReason.None Then
            Return
        End If
        If _IsClose Then
            Return
        End If

        ' The returned action decides the outcome. Cancel keeps the window open, Close lets it
        ' close, and Minize keeps the program alive in the tray.
        Select Case ExitForm.CheckClosingFromSetting(Language)
            Case CloseAction.Cancel
                e.Cancel = True

            Case CloseAction.Close
                ' e.Cancel stays False here, so the form really closes. Hiding the tray icon first
                ' stops a dead icon from lingering in the notification area.
                Me.Hide()
                mNotifyIcon.Visible = False

            Case CloseAction.Minize
                ' Cancelling the close and hiding the window keeps the process running. The
                ' balloon tip is shown for 2000 ms to explain where the window went.
                e.Cancel = True
                mNotifyIcon.BalloonTipIcon = ToolTipIcon.Info
                mNotifyIcon.BalloonTipText = "The program keeps running in the notification area."
                mNotifyIcon.ShowBalloonTip(2000)
                Me.Hide()

        End Select
    End Sub

    ''' <summary>
    ''' Teardown runs only if the base class and callers left the close uncancelled. The download
    ''' manager is told to exit before its handlers are detached, so the form stops hearing its
    ''' later events.
    ''' </summary>
    Protected Overrides Sub BeforeFormClose(ByRef pblnCancelClose As Boolean)
        MyBase.BeforeFormClose(pblnCancelClose)
        If pblnCancelClose Then
            Return
        End If

        _DownManage.AppExist()
        RemoveHandler _DownManage.TaskAdd, AddressOf OnTaskAdd
        RemoveHandler _DownManage.TaskUpdate, AddressOf OnTaskUpdate
        RemoveHandler _DownManage.TaskDelete, AddressOf OnTaskDelete
        RemoveHandler _DownManage.TaskExist, AddressOf OnTaskExist
        RemoveHandler _DownManage.DownloadItemCallBack, AddressOf OnDownloadItemCallBack
        RemoveHandler _DownManage.DownloadItemCompleted, AddressOf OnDownloadItemCompleted

        ' Install data is saved after the downloads are stopped and before the threads are
        ' aborted.
        SoftInstallDB.GetInstance().SaveDataTable()

        ' Each abort sits in its own Try, so an exception from one thread cannot stop the
        ' remaining threads and workers from being shut down.
        Try
            If convertThread IsNot Nothing AndAlso convertThread.IsAlive Then
                convertThread.Abort()
            End If
        Catch ex As Exception
        End Try

        Try
            If moveVideoThread IsNot Nothing AndAlso moveVideoThread.IsAlive Then
                moveVideoThread.Abort()
            End If
        Catch ex As Exception
        End Try

        Try
            If appDownloadThread IsNot Nothing AndAlso appDownloadThread.IsAlive Then
                appDownloadThread.Abort()
            End If
        Catch ex As Exception
        End Try

        Try
            If searchSuggestionThread IsNot Nothing AndAlso searchSuggestionThread.IsAlive Then
                searchSuggestionThread.Abort()
            End If
        Catch ex As Exception
        End Try

        Try
            If filesharingThread IsNot Nothing AndAlso filesharingThread.IsAlive Then
                filesharingThread.Abort()
            End If
        Catch ex As Exception
        End Try

        Try
            If inPackageThread IsNot Nothing AndAlso inPackageThread.IsAlive Then
                inPackageThread.Abort()
            End If
        Catch ex As Exception
        End Try

        ' CancelAsync only requests cancellation, and a worker keeps running until it checks
        ' CancellationPending. The Try absorbs the exception thrown when a worker does not support
        ' cancellation.
        Try
            If bgwSendData IsNot Nothing AndAlso bgwSendData.IsBusy Then
                bgwSendData.CancelAsync()
            End If
        Catch ex As Exception
        End Try

        Try
            If bgwAnalyseAppSite IsNot Nothing AndAlso bgwAnalyseAppSite.IsBusy Then
                bgwAnalyseAppSite.CancelAsync()
            End If
        Catch ex As Exception
        End Try

        Try
            If bgwCheckUpdate IsNot Nothing AndAlso bgwCheckUpdate.IsBusy Then
                bgwCheckUpdate.CancelAsync()
            End If
        Catch ex As Exception
        End Try

        ' The dictionary is emptied and dropped, so its entries are not held after close.
        If _CopyVideoDic IsNot Nothing Then
            _CopyVideoDic.Clear()
            _CopyVideoDic = Nothing
        End If

        Try
            ' tmp.dat sits in the application folder. File.Delete does nothing if the file is
            ' absent, and errors such as a locked file are ignored.
            Dim strPath As String = Path.Combine(My.Application.Info.DirectoryPath, "tmp.dat")
            File.Delete(strPath)
        Catch ex As Exception
        End Try

        Try
            ' The timers are stopped last, so their ticks cannot start new work after the rest has
            ' been torn down.
            tmrUpgrade.Stop()
            tmrSendData.Stop()
        Catch ex As Exception
        End Try
    End Sub
End Class
