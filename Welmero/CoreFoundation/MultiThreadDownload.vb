Imports System.IO
Imports System.Net
Imports System.Threading

Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' The program's download manager. It fetches each task over HTTP into the task's save path,
    ''' runs up to MaxDownloadCount tasks at once and queues the rest, splits a task into ranges
    ''' fetched side by side unless IsSingleThread, goes on with a stopped task by Range, and keeps
    ''' its tasks in a file of the data folder across restarts. Events come from worker threads.
    ''' </summary>
    Partial Public Class MultiThreadDownload
        Private Const ThreadCount As Integer = 4
        Private Const MinSegmentSize As Long = 64 * 1024

        Private ReadOnly _lock As New Object
        Private ReadOnly _items As New List(Of MultiThreadDownloadItem)
        Private _maxDownloadCount As Integer = 1
        Private _lastTaskID As Long

        Public Event TaskAdd(item As MultiThreadDownloadItem)
        Public Event TaskUpdate(item As MultiThreadDownloadItem)
        Public Event TaskDelete(item As MultiThreadDownloadItem)
        Public Event TaskExist(item As MultiThreadDownloadItem, ByRef re_download As Boolean)
        Public Event DownloadItemCallBack(sender As Object, e As MultiThreadDownloadEventArgs)
        Public Event DownloadItemCompleted(sender As Object, e As MultiThreadDownloadCompletedEventArgs)

        Public Property DownloadingList As New List(Of MultiThreadDownloadItem)
        Public Property WaitingList As New List(Of MultiThreadDownloadItem)

        Public Sub New()
            Load()
        End Sub

        ''' <summary>Tasks downloading at once; raising it starts waiting tasks.</summary>
        Public Property MaxDownloadCount As Integer
            Get
                Return _maxDownloadCount
            End Get
            Set(value As Integer)
                _maxDownloadCount = Math.Max(1, value)
                StartNext()
            End Set
        End Property

        Private Shared ReadOnly Property TaskFile As String
            Get
                Return Path.Combine(Folder.ObroTorFolder, "DownloadTask.xml")
            End Get
        End Property

#Region "Tasks"

        ''' <summary>
        ''' Adds a task and starts it. A task for an address already in the list is not added twice:
        ''' TaskExist asks whether to download it again; isUpdate takes the new addresses into it.
        ''' </summary>
        Public Sub NewTask(info As MultiThreadDownloadItemInfo, uuid As String, isUpdate As Boolean)
            If info Is Nothing OrElse String.IsNullOrEmpty(info.Url) Then Return
            Dim exist As MultiThreadDownloadItem = Nothing
            SyncLock _lock
                exist = _items.Find(Function(i) String.Compare(i.ItemInfo.Url, info.Url, True) = 0)
            End SyncLock
            If exist IsNot Nothing Then
                If isUpdate AndAlso info.ListUrl IsNot Nothing AndAlso info.ListUrl.Count > 0 Then exist.ItemInfo.ListUrl = info.ListUrl
                Dim re_download As Boolean = False
                RaiseEvent TaskExist(exist, re_download)
                If re_download Then Redownload(exist)
                Return
            End If

            Dim item As New MultiThreadDownloadItem(info)
            If String.IsNullOrEmpty(info.Name) Then info.Name = GetNameFromUrl(info.Url)
            If String.IsNullOrEmpty(info.SavePath) Then info.SavePath = IniSettingCommon.GetDownloadSoftFolder()
            Directory.CreateDirectory(info.SavePath)
            SyncLock _lock
                _lastTaskID += 1
                info.TaskID = _lastTaskID
                info.FilePath = GetFreeFilePath(info.SavePath, info.Name)
                info.Name = Path.GetFileName(info.FilePath)
                ' The unfinished file stays out of the download folder, where finished packages are read.
                info.TempPath = Path.Combine(Folder.TempFolder, "Download", info.TaskID & "_" & info.Name & ".tmp")
                info.Status = TaskState.Waiting
                _items.Insert(0, item)
                Save()
            End SyncLock
            RaiseEvent TaskAdd(item)
            ' A net-disk share link is resolved by the program's core module first, which starts it.
            If Utility.CheckUrlIsNetDisk(info.Url) = NetDiskSource.Other Then Start(item)
        End Sub

        Public Function GetItems(cls As ResourceClass, type As ResourceType, state As TaskState, source As TaskSource) As List(Of MultiThreadDownloadItem)
            ' The manager holds the tasks of the program's one download list, so the class and source
            ' name that list and choose nothing among its tasks.
            SyncLock _lock
                Return _items.FindAll(Function(i) i.ItemInfo.Status = state AndAlso (type = ResourceType.Any OrElse i.ItemInfo.Type = type))
            End SyncLock
        End Function

        ''' <summary>True when the task waits or downloads; isDownloading tells which.</summary>
        Public Function IsWaitingOrDownloading(item As MultiThreadDownloadItem, ByRef isDownloading As Boolean) As Boolean
            SyncLock _lock
                isDownloading = DownloadingList.Contains(item)
                Return isDownloading OrElse WaitingList.Contains(item)
            End SyncLock
        End Function

        ''' <summary>Downloads the task now, or queues it when MaxDownloadCount tasks run.</summary>
        Public Sub Start(item As MultiThreadDownloadItem)
            If item Is Nothing Then Return
            SyncLock _lock
                If Not _items.Contains(item) OrElse DownloadingList.Contains(item) OrElse WaitingList.Contains(item) Then Return
                If item.ItemInfo.Status = TaskState.Completed AndAlso File.Exists(item.ItemInfo.FilePath) Then Return
                If item.ItemInfo.Status = TaskState.Fail OrElse item.ItemInfo.Status = TaskState.Completed Then ResetProgress(item)
                item.ItemInfo.Status = TaskState.Waiting
                WaitingList.Add(item)
            End SyncLock
            RaiseEvent TaskUpdate(item)
            StartNext()
        End Sub

        ''' <summary>Stops a waiting or downloading task; what it has fetched stays for a later Start.</summary>
        Public Sub [Stop](item As MultiThreadDownloadItem)
            If item Is Nothing Then Return
            Dim wasWaiting As Boolean
            SyncLock _lock
                wasWaiting = WaitingList.Remove(item)
                If wasWaiting Then item.ItemInfo.Status = TaskState.Downloading
                item.Cancel = DownloadingList.Contains(item)
                Save()
            End SyncLock
            If wasWaiting Then
                RaiseEvent TaskUpdate(item)
                RaiseEvent DownloadItemCompleted(item, CompletedArgs(item, True))
            End If
        End Sub

        ''' <summary>Removes the task and its unfinished file; a finished file stays.</summary>
        Public Sub Delete(item As MultiThreadDownloadItem)
            If item Is Nothing Then Return
            StopAndWait(item)
            SyncLock _lock
                If Not _items.Remove(item) Then Return
                Save()
            End SyncLock
            Try
                If File.Exists(item.ItemInfo.TempPath) Then File.Delete(item.ItemInfo.TempPath)
            Catch ex As Exception
                Common.LogException(ex.ToString())
            End Try
            RaiseEvent TaskDelete(item)
        End Sub

        Public Sub Remove(item As MultiThreadDownloadItem)
            Delete(item)
        End Sub

        ''' <summary>Takes a finished task off the list; its file stays.</summary>
        Public Sub ForceCheckHistoryTask(item As MultiThreadDownloadItem)
            If item Is Nothing OrElse item.ItemInfo.Status <> TaskState.Completed Then Return
            SyncLock _lock
                If Not _items.Remove(item) Then Return
                Save()
            End SyncLock
            RaiseEvent TaskDelete(item)
        End Sub

        Public Sub Update115DownloadUrls(item As MultiThreadDownloadItem, urls As List(Of KeyValuePair(Of String, String)))
            If item Is Nothing OrElse urls Is Nothing OrElse urls.Count = 0 Then Return
            SyncLock _lock
                item.ItemInfo.ListUrl = urls
                Save()
            End SyncLock
        End Sub

        ''' <summary>The program is closing: stops every task and keeps the list for the next start.</summary>
        Public Sub AppExist()
            Dim running As List(Of MultiThreadDownloadItem)
            SyncLock _lock
                For Each item As MultiThreadDownloadItem In WaitingList
                    item.ItemInfo.Status = TaskState.Downloading
                Next
                WaitingList.Clear()
                running = New List(Of MultiThreadDownloadItem)(DownloadingList)
                For Each item As MultiThreadDownloadItem In running
                    item.Cancel = True
                Next
            End SyncLock
            For Each item As MultiThreadDownloadItem In running
                WaitFor(item)
            Next
            SyncLock _lock
                Save()
            End SyncLock
        End Sub

        Private Sub Redownload(item As MultiThreadDownloadItem)
            StopAndWait(item)
            SyncLock _lock
                ResetProgress(item)
                item.ItemInfo.Status = TaskState.Downloading
            End SyncLock
            Try
                If File.Exists(item.ItemInfo.FilePath) Then File.Delete(item.ItemInfo.FilePath)
            Catch ex As Exception
                Common.LogException(ex.ToString())
            End Try
            Start(item)
        End Sub

        Private Sub ResetProgress(item As MultiThreadDownloadItem)
            SyncLock item.Segments
                item.Segments.Clear()
            End SyncLock
            item.ItemInfo.ReceiveSize = 0
            item.ItemInfo.Progress = 0
            item.ItemInfo.ResourceSize = 0
            Try
                If File.Exists(item.ItemInfo.TempPath) Then File.Delete(item.ItemInfo.TempPath)
            Catch ex As Exception
            End Try
        End Sub

        Private Sub StopAndWait(item As MultiThreadDownloadItem)
            [Stop](item)
            WaitFor(item)
        End Sub

        ''' <summary>
        ''' Waits for the task's worker to end. On the window's thread the messages go on being
        ''' handled meanwhile, since the worker's last events are sent to the window.
        ''' </summary>
        Private Sub WaitFor(item As MultiThreadDownloadItem)
            Dim t As Thread = item.Worker
            If t Is Nothing OrElse t Is Thread.CurrentThread Then Return
            Dim watch As Stopwatch = Stopwatch.StartNew()
            Do While t.IsAlive AndAlso watch.ElapsedMilliseconds < 10000
                If System.Windows.Forms.Application.MessageLoop Then System.Windows.Forms.Application.DoEvents()
                t.Join(20)
            Loop
        End Sub

        ''' <summary>Moves waiting tasks into free download places, first queued first.</summary>
        Private Sub StartNext()
            Dim started As New List(Of MultiThreadDownloadItem)
            SyncLock _lock
                Do While WaitingList.Count > 0 AndAlso DownloadingList.Count < _maxDownloadCount
                    Dim item As MultiThreadDownloadItem = WaitingList(0)
                    WaitingList.RemoveAt(0)
                    DownloadingList.Add(item)
                    item.Cancel = False
                    item.ItemInfo.Status = TaskState.Downloading
                    item.Worker = New Thread(AddressOf Download) With {.IsBackground = True, .Name = "Download " & item.ItemInfo.TaskID}
                    started.Add(item)
                Loop
            End SyncLock
            For Each item As MultiThreadDownloadItem In started
                Notify(Sub() RaiseEvent TaskUpdate(item))
                item.Worker.Start(item)
            Next
        End Sub

#End Region

#Region "Download"

        Private Sub Download(state As Object)
            Dim item As MultiThreadDownloadItem = state
            Dim info As MultiThreadDownloadItemInfo = item.ItemInfo
            Dim ok As Boolean = False
            Dim urls As New List(Of String)
            If info.ListUrl IsNot Nothing Then
                For Each kv As KeyValuePair(Of String, String) In info.ListUrl
                    If Not String.IsNullOrEmpty(kv.Key) Then urls.Add(kv.Key)
                Next
            End If
            If urls.Count = 0 Then urls.Add(info.Url)

            ' Each address of the list is tried in turn until one gives the file.
            For Each url As String In urls
                If item.Cancel Then Exit For
                Try
                    info.Url = url
                    ok = DownloadFrom(item, url)
                    If ok OrElse item.Cancel Then Exit For
                Catch ex As Exception
                    Common.LogException(url & " " & ex.Message)
                End Try
            Next

            Dim cancel As Boolean = item.Cancel AndAlso Not ok
            SyncLock _lock
                DownloadingList.Remove(item)
                info.ReceiveSize = item.Received
                If ok Then
                    info.Status = TaskState.Completed
                    info.Progress = 100
                ElseIf cancel Then
                    info.Status = TaskState.Downloading
                Else
                    info.Status = TaskState.Fail
                End If
                item.Cancel = False
                If _items.Contains(item) Then Save()
            End SyncLock
            Notify(Sub() RaiseEvent TaskUpdate(item))
            StartNext()
            Notify(Sub() RaiseEvent DownloadItemCompleted(item, CompletedArgs(item, cancel)))
        End Sub

        ''' <summary>
        ''' Fetches the task from one address. A first request for one byte tells the size and
        ''' whether the server serves ranges; then the ranges are fetched side by side.
        ''' </summary>
        Private Function DownloadFrom(item As MultiThreadDownloadItem, url As String) As Boolean
            Dim info As MultiThreadDownloadItemInfo = item.ItemInfo
            Directory.CreateDirectory(Path.GetDirectoryName(info.FilePath))
            Directory.CreateDirectory(Path.GetDirectoryName(info.TempPath))

            Dim segments As List(Of MultiThreadDownloadItem.Segment)
            SyncLock item.Segments
                segments = New List(Of MultiThreadDownloadItem.Segment)(item.Segments)
            End SyncLock

            If segments.Count = 0 OrElse Not File.Exists(info.TempPath) Then
                Dim size As Long = -1
                Dim ranges As Boolean = False
                Dim req As HttpWebRequest = CreateRequest(info, url)
                req.AddRange(0L, 0L)
                Using resp As HttpWebResponse = req.GetResponse()
                    If resp.StatusCode = HttpStatusCode.PartialContent Then
                        Dim cr As String = resp.Headers("Content-Range")
                        If cr IsNot Nothing AndAlso cr.Contains("/") Then Long.TryParse(cr.Substring(cr.LastIndexOf("/"c) + 1), size)
                        ranges = size > 0
                    Else
                        size = resp.ContentLength
                    End If
                End Using

                segments = New List(Of MultiThreadDownloadItem.Segment)
                Dim parts As Integer = 1
                If ranges AndAlso Not info.IsSingleThread Then parts = CInt(Math.Max(1, Math.Min(ThreadCount, size \ MinSegmentSize)))
                For i As Integer = 0 To parts - 1
                    Dim s As New MultiThreadDownloadItem.Segment
                    s.Start = If(ranges, i * (size \ parts), 0)
                    s.End = If(Not ranges, -1L, If(i = parts - 1, size - 1, (i + 1) * (size \ parts) - 1))
                    segments.Add(s)
                Next
                info.ResourceSize = Math.Max(size, 0)
                Using fs As FileStream = OpenTemp(info.TempPath, FileMode.Create)
                    If ranges Then fs.SetLength(size)
                End Using
                SyncLock item.Segments
                    item.Segments.Clear()
                    item.Segments.AddRange(segments)
                End SyncLock
            End If

            Dim errors As New List(Of Exception)
            Dim workers As New List(Of Thread)
            For Each s As MultiThreadDownloadItem.Segment In segments
                If s.End >= 0 AndAlso s.Start + s.Done > s.End Then Continue For
                Dim seg As MultiThreadDownloadItem.Segment = s
                Dim t As New Thread(Sub()
                                        Try
                                            FetchSegment(item, url, seg)
                                        Catch ex As Exception
                                            SyncLock errors
                                                errors.Add(ex)
                                            End SyncLock
                                            item.Cancel = item.Cancel
                                        End Try
                                    End Sub) With {.IsBackground = True}
                workers.Add(t)
                t.Start()
            Next

            ' Reports progress while the ranges come in.
            Dim last As Long = item.Received
            Dim watch As Stopwatch = Stopwatch.StartNew()
            Do While workers.Exists(Function(t) t.IsAlive)
                Thread.Sleep(200)
                If watch.ElapsedMilliseconds >= 500 Then
                    Dim now As Long = item.Received
                    Dim speed As Long = CLng((now - last) * 1000 / watch.ElapsedMilliseconds)
                    last = now
                    watch.Restart()
                    ReportProgress(item, speed)
                End If
            Loop
            If errors.Count > 0 Then Throw errors(0)
            If item.Cancel Then Return False

            Dim received As Long = item.Received
            If info.ResourceSize <= 0 Then info.ResourceSize = received
            If received < info.ResourceSize OrElse received = 0 Then Return False
            ReportProgress(item, 0)
            If File.Exists(info.FilePath) Then File.Delete(info.FilePath)
            File.Move(info.TempPath, info.FilePath)
            Return True
        End Function

        Private Sub FetchSegment(item As MultiThreadDownloadItem, url As String, seg As MultiThreadDownloadItem.Segment)
            Dim info As MultiThreadDownloadItemInfo = item.ItemInfo
            Dim req As HttpWebRequest = CreateRequest(info, url)
            Dim from As Long = seg.Start + seg.Done
            If seg.End >= 0 Then
                req.AddRange(from, seg.End)
            ElseIf from > 0 Then
                req.AddRange(from)
            End If
            Using resp As HttpWebResponse = req.GetResponse()
                ' A server that ignores Range sends the whole file: begin that range again from 0.
                If from > 0 AndAlso resp.StatusCode <> HttpStatusCode.PartialContent Then
                    If seg.End >= 0 Then Throw New WebException("Range not served")
                    seg.Done = 0
                    from = 0
                End If
                Using input As Stream = resp.GetResponseStream(),
                      output As FileStream = OpenTemp(info.TempPath, FileMode.OpenOrCreate)
                    output.Position = from
                    If from = 0 AndAlso seg.End < 0 Then output.SetLength(0)
                    Dim buffer(16383) As Byte
                    Do
                        Dim want As Integer = buffer.Length
                        If seg.End >= 0 Then want = CInt(Math.Min(want, seg.End - (seg.Start + seg.Done) + 1))
                        If want <= 0 OrElse item.Cancel Then Exit Do
                        Dim n As Integer = input.Read(buffer, 0, want)
                        If n <= 0 Then Exit Do
                        output.Write(buffer, 0, n)
                        SyncLock item.Segments
                            seg.Done += n
                        End SyncLock
                    Loop
                End Using
            End Using
        End Sub

        ''' <summary>Raises an event from a worker: a handler's failure is logged and the download goes on.</summary>
        Private Shared Sub Notify(raise As Action)
            Try
                raise()
            Catch ex As Exception
                Common.LogException(ex.ToString())
            End Try
        End Sub

        ''' <summary>
        ''' Opens the unfinished file for writing. Another program reading it just then (a folder
        ''' watcher, a virus scanner) holds it a moment, so the opening is tried again for a while.
        ''' </summary>
        Private Shared Function OpenTemp(path As String, mode As FileMode) As FileStream
            For attempt As Integer = 1 To 50
                Try
                    Return New FileStream(path, mode, FileAccess.Write, FileShare.ReadWrite)
                Catch ex As IOException When attempt < 50 AndAlso File.Exists(path)
                    Thread.Sleep(100)
                End Try
            Next
            Return Nothing
        End Function

        Private Shared Function CreateRequest(info As MultiThreadDownloadItemInfo, url As String) As HttpWebRequest
            Dim req As HttpWebRequest = WebRequest.Create(url)
            req.Timeout = 30000
            req.ReadWriteTimeout = 30000
            req.AllowAutoRedirect = True
            req.Proxy = Nothing
            ' Ranges of the same server are fetched side by side, more than the default two at once.
            req.ServicePoint.ConnectionLimit = Math.Max(req.ServicePoint.ConnectionLimit, ThreadCount * 8)
            If info.Cookies IsNot Nothing AndAlso info.Cookies.Count > 0 Then
                Dim parts As New List(Of String)
                For Each kv As KeyValuePair(Of String, String) In info.Cookies
                    parts.Add(kv.Key & "=" & kv.Value)
                Next
                req.Headers(HttpRequestHeader.Cookie) = String.Join("; ", parts.ToArray())
            End If
            Return req
        End Function

        Private Sub ReportProgress(item As MultiThreadDownloadItem, speed As Long)
            Dim info As MultiThreadDownloadItemInfo = item.ItemInfo
            Dim received As Long = item.Received
            info.ReceiveSize = received
            If info.ResourceSize > 0 Then info.Progress = CInt(Math.Min(100, received * 100 \ info.ResourceSize))
            Dim e As New MultiThreadDownloadEventArgs
            e.CurPosition = received
            e.CurrentLength = info.ResourceSize
            e.ResourceSize = info.ResourceSize
            e.Progress = info.Progress
            e.Speed = speed
            e.LeftTime = If(speed > 0 AndAlso info.ResourceSize > 0, (info.ResourceSize - received) \ speed, -1)
            Notify(Sub() RaiseEvent DownloadItemCallBack(item, e))
        End Sub

        Private Shared Function CompletedArgs(item As MultiThreadDownloadItem, cancel As Boolean) As MultiThreadDownloadCompletedEventArgs
            Dim info As MultiThreadDownloadItemInfo = item.ItemInfo
            Dim e As New MultiThreadDownloadCompletedEventArgs
            e.Cancel = cancel
            e.ResourceSize = info.ResourceSize
            e.CurrentLength = info.ResourceSize
            e.CurPosition = If(info.Status = TaskState.Completed, info.ResourceSize, info.ReceiveSize)
            e.Progress = info.Progress
            Return e
        End Function

        Private Shared Function GetNameFromUrl(url As String) As String
            Dim name As String = ""
            Try
                name = System.Web.HttpUtility.UrlDecode(Path.GetFileName(New Uri(url).AbsolutePath))
            Catch ex As Exception
            End Try
            For Each c As Char In Path.GetInvalidFileNameChars()
                name = name.Replace(c, "_"c)
            Next
            Return If(name.Length > 0, name, "download")
        End Function

        ''' <summary>The file path for a new task: name, or name (2), name (3)... when taken.</summary>
        Private Function GetFreeFilePath(folderPath As String, name As String) As String
            Dim baseName As String = Path.GetFileNameWithoutExtension(name)
            Dim ext As String = Path.GetExtension(name)
            Dim candidate As String = Path.Combine(folderPath, name)
            Dim n As Integer = 2
            Do While File.Exists(candidate) OrElse
                _items.Exists(Function(i) String.Compare(i.ItemInfo.FilePath, candidate, True) = 0)
                candidate = Path.Combine(folderPath, String.Format("{0} ({1}){2}", baseName, n, ext))
                n += 1
            Loop
            Return candidate
        End Function

#End Region

#Region "Task file"

        Private Sub Save()
            Try
                Dim root As New XElement("tasks", New XAttribute("last", _lastTaskID))
                For Each item As MultiThreadDownloadItem In _items
                    Dim i As MultiThreadDownloadItemInfo = item.ItemInfo
                    Dim x As New XElement("task",
                        New XAttribute("id", i.TaskID), New XAttribute("name", If(i.Name, "")),
                        New XAttribute("url", If(i.Url, "")), New XAttribute("source", If(i.SourceUrl, "")),
                        New XAttribute("savePath", If(i.SavePath, "")), New XAttribute("file", If(i.FilePath, "")),
                        New XAttribute("temp", If(i.TempPath, "")), New XAttribute("status", CInt(i.Status)),
                        New XAttribute("size", i.ResourceSize), New XAttribute("received", item.Received),
                        New XAttribute("progress", i.Progress), New XAttribute("single", i.IsSingleThread),
                        New XAttribute("type", CInt(i.Type)), New XAttribute("class", CInt(i.Class)),
                        New XAttribute("from", CInt(i.Source)), New XAttribute("identifier", If(i.Identifier, "")),
                        New XAttribute("version", If(i.Version, "")), New XAttribute("category", If(i.Category, "")),
                        New XAttribute("loadId", If(i.LoadId, "")), New XAttribute("urlId", If(i.UrlId, "")))
                    If i.ListUrl IsNot Nothing Then
                        For Each kv As KeyValuePair(Of String, String) In i.ListUrl
                            x.Add(New XElement("url", New XAttribute("key", If(kv.Key, "")), New XAttribute("value", If(kv.Value, ""))))
                        Next
                    End If
                    If i.Cookies IsNot Nothing Then
                        For Each kv As KeyValuePair(Of String, String) In i.Cookies
                            x.Add(New XElement("cookie", New XAttribute("key", kv.Key), New XAttribute("value", If(kv.Value, ""))))
                        Next
                    End If
                    SyncLock item.Segments
                        For Each s As MultiThreadDownloadItem.Segment In item.Segments
                            x.Add(New XElement("range", New XAttribute("start", s.Start), New XAttribute("end", s.End), New XAttribute("done", s.Done)))
                        Next
                    End SyncLock
                    root.Add(x)
                Next
                Directory.CreateDirectory(Path.GetDirectoryName(TaskFile))
                root.Save(TaskFile)
            Catch ex As Exception
                Common.LogException(ex.ToString())
            End Try
        End Sub

        Private Sub Load()
            Try
                If Not File.Exists(TaskFile) Then Return
                Dim root As XElement = XElement.Load(TaskFile)
                _lastTaskID = CLng(root.@last)
                For Each x As XElement In root.Elements("task")
                    Dim i As New MultiThreadDownloadItemInfo
                    i.TaskID = CLng(x.@id)
                    i.Name = x.@name
                    i.SourceUrl = x.@source
                    i.SavePath = x.@savePath
                    i.FilePath = x.@file
                    i.TempPath = x.@temp
                    i.Status = CInt(x.@status)
                    i.ResourceSize = CLng(x.@size)
                    i.ReceiveSize = CLng(x.@received)
                    i.Progress = CInt(x.@progress)
                    i.IsSingleThread = CBool(x.@single)
                    i.Type = CInt(x.@type)
                    i.Class = CInt(x.@class)
                    i.Source = CInt(x.@from)
                    i.Identifier = x.@identifier
                    i.Version = x.@version
                    i.Category = x.@category
                    i.LoadId = x.@loadId
                    i.UrlId = x.@urlId
                    i.ListUrl = New List(Of KeyValuePair(Of String, String))
                    For Each u As XElement In x.Elements("url")
                        i.ListUrl.Add(New KeyValuePair(Of String, String)(u.@key, u.@value))
                    Next
                    i.Url = x.@url
                    i.Cookies = New Dictionary(Of String, String)
                    For Each c As XElement In x.Elements("cookie")
                        i.Cookies(c.@key) = c.@value
                    Next
                    ' A task that waited or ran when the program closed comes back stopped.
                    If i.Status = TaskState.Waiting Then i.Status = TaskState.Downloading
                    Dim item As New MultiThreadDownloadItem(i)
                    For Each r As XElement In x.Elements("range")
                        item.Segments.Add(New MultiThreadDownloadItem.Segment With {.Start = CLng(r.@start), .End = CLng(r.@end), .Done = CLng(r.@done)})
                    Next
                    _items.Add(item)
                Next
            Catch ex As Exception
                Common.LogException(ex.ToString())
            End Try
        End Sub

#End Region

    End Class
End Namespace
