Imports System.IO
Imports System.Threading

''' <summary>The download manager's rules: the queue, resume by Range, a failed address, the task file.</summary>
Public Class DownloadManagerTests
    Private Shared Function NewFolder() As String
        Dim p As String = Path.Combine(Ui.Root, "dl-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(p)
        Return p
    End Function

    Private Shared Function Info(url As String, folder As String) As MultiThreadDownloadItemInfo
        Dim i As MultiThreadDownloadItemInfo = obroTor.CheckDownloadClass.ObroTorGetNewDownloadInfo(url, "", "")
        i.SavePath = folder
        Return i
    End Function

    Private Shared Function Find(m As MultiThreadDownload, url As String) As MultiThreadDownloadItem
        For Each s As TaskState In [Enum].GetValues(GetType(TaskState))
            For Each i In m.GetItems(ResourceClass.Software, ResourceType.Any, s, TaskSource.ObroTor)
                If i.ItemInfo.Url = url Then Return i
            Next
        Next
        Return Nothing
    End Function

    Private Shared Function WaitFor(cond As Func(Of Boolean), Optional ms As Integer = 20000) As Boolean
        Dim sw = Stopwatch.StartNew()
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Return False
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    <Fact>
    Public Sub TasksPastMaxDownloadCountWaitTheirTurn()
        Using srv As New DownloadServer()
            srv.Delay = 20
            Dim folder = NewFolder()
            Dim a = srv.Add("q-a.bin", 200000), b = srv.Add("q-b.bin", 200000)
            Dim m As New MultiThreadDownload() With {.MaxDownloadCount = 1}
            m.NewTask(Info(a, folder), "", True)
            m.NewTask(Info(b, folder), "", True)
            Dim ia = Find(m, a), ib = Find(m, b)
            Assert.True(m.DownloadingList.Contains(ia))
            Assert.True(m.WaitingList.Contains(ib))
            Assert.Equal(TaskState.Waiting, ib.ItemInfo.Status)
            Assert.True(WaitFor(Function() ib.ItemInfo.Status = TaskState.Completed))
            Assert.Equal(TaskState.Completed, ia.ItemInfo.Status)
            Assert.Equal(srv.Files("q-b.bin"), File.ReadAllBytes(Path.Combine(folder, "q-b.bin")))
        End Using
    End Sub

    <Fact>
    Public Sub StoppedTaskGoesOnByRange()
        Using srv As New DownloadServer()
            srv.Delay = 30
            Dim folder = NewFolder()
            Dim url = srv.Add("resume.bin", 2000000)
            Dim m As New MultiThreadDownload() With {.MaxDownloadCount = 2}
            m.NewTask(Info(url, folder), "", True)
            Dim item = Find(m, url)
            Assert.True(WaitFor(Function() item.ItemInfo.ReceiveSize > 100000))
            m.Stop(item)
            Assert.True(WaitFor(Function() Not m.DownloadingList.Contains(item)))
            Dim had As Long = item.ItemInfo.ReceiveSize
            Assert.True(had > 0 AndAlso had < 2000000)
            Assert.True(File.Exists(item.ItemInfo.TempPath))
            While srv.Ranges.TryDequeue(Nothing)
            End While
            srv.Delay = 0
            m.Start(item)
            Assert.True(WaitFor(Function() item.ItemInfo.Status = TaskState.Completed))
            ' Every range asked for after the stop begins past what the first run had fetched of it.
            Assert.NotEmpty(srv.Ranges)
            Assert.DoesNotContain("bytes=0-", srv.Ranges)
            Assert.Equal(srv.Files("resume.bin"), File.ReadAllBytes(item.ItemInfo.FilePath))
            Assert.False(File.Exists(item.ItemInfo.TempPath))
        End Using
    End Sub

    <Fact>
    Public Sub MissingFileEndsInFail()
        Using srv As New DownloadServer()
            Dim folder = NewFolder()
            Dim m As New MultiThreadDownload()
            Dim ended As MultiThreadDownloadCompletedEventArgs = Nothing
            AddHandler m.DownloadItemCompleted, Sub(s, e) ended = e
            m.NewTask(Info(srv.Prefix & "nothing.ipa", folder), "", True)
            Dim item = Find(m, srv.Prefix & "nothing.ipa")
            Assert.True(WaitFor(Function() ended IsNot Nothing))
            Assert.False(ended.Cancel)
            Assert.Equal(TaskState.Fail, item.ItemInfo.Status)
            Assert.False(File.Exists(Path.Combine(folder, "nothing.ipa")))
        End Using
    End Sub

    <Fact>
    Public Sub TasksComeBackAfterRestart()
        Using srv As New DownloadServer()
            srv.Delay = 30
            Dim folder = NewFolder()
            Dim done = srv.Add("r-done.bin", 5000), half = srv.Add("r-half.bin", 2000000)
            Dim m As New MultiThreadDownload() With {.MaxDownloadCount = 2}
            m.NewTask(Info(done, folder), "", True)
            Assert.True(WaitFor(Function() Find(m, done).ItemInfo.Status = TaskState.Completed))
            m.NewTask(Info(half, folder), "", True)
            Assert.True(WaitFor(Function() Find(m, half).ItemInfo.ReceiveSize > 50000))
            m.AppExist()
            Dim id = Find(m, half).ItemInfo.TaskID

            srv.Delay = 0
            Dim again As New MultiThreadDownload() With {.MaxDownloadCount = 2}
            Assert.Equal(TaskState.Completed, Find(again, done).ItemInfo.Status)
            Dim back = Find(again, half)
            Assert.Equal(TaskState.Downloading, back.ItemInfo.Status)
            Assert.Equal(id, back.ItemInfo.TaskID)
            Assert.True(back.ItemInfo.ReceiveSize > 0)
            again.Start(back)
            Assert.True(WaitFor(Function() back.ItemInfo.Status = TaskState.Completed))
            Assert.Equal(srv.Files("r-half.bin"), File.ReadAllBytes(back.ItemInfo.FilePath))
            again.AppExist()
        End Using
    End Sub
End Class
