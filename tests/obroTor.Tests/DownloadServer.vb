Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The downloads' test server: an HttpListener on 127.0.0.1 at a free port, serving the files put
''' into Files, with "Range" (206) and 404 for the rest. Delay slows each 8 KB sent, so a test can
''' stop a download midway. Ranges lists every Range header received.
''' </summary>
Public Class DownloadServer
    Implements IDisposable

    Public ReadOnly Files As New Concurrent.ConcurrentDictionary(Of String, Byte())
    Public ReadOnly Ranges As New Concurrent.ConcurrentQueue(Of String)
    Public Delay As Integer
    Public ReadOnly Prefix As String
    Private ReadOnly _listener As New HttpListener()

    Public Sub New()
        ' Requests and the listener wait on pool threads; other tests' background work must not starve them.
        ThreadPool.SetMinThreads(64, 64)
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Prefix = "http://127.0.0.1:" & port & "/"
        _listener.Prefixes.Add(Prefix)
        _listener.Start()
        Dim t As New Thread(AddressOf Listen) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>Adds a file of size bytes of a known pattern and returns its address.</summary>
    Public Function Add(name As String, size As Integer) As String
        Dim data(size - 1) As Byte
        For i As Integer = 0 To size - 1
            data(i) = CByte((i * 7 + i \ 251) Mod 256)
        Next
        Files(name) = data
        Return Prefix & name
    End Function

    Private Sub Listen()
        Do While _listener.IsListening
            Try
                Dim ctx As HttpListenerContext = _listener.GetContext()
                Dim t As New Thread(Sub() Serve(ctx)) With {.IsBackground = True}
                t.Start()
            Catch
                Return
            End Try
        Loop
    End Sub

    Private Sub Serve(ctx As HttpListenerContext)
        Try
            Dim data As Byte() = Nothing
            If Not Files.TryGetValue(ctx.Request.Url.AbsolutePath.TrimStart("/"c), data) Then
                ctx.Response.StatusCode = 404
                ctx.Response.Close()
                Return
            End If
            Dim first As Long = 0, last As Long = data.Length - 1
            Dim range As String = ctx.Request.Headers("Range")
            If Not String.IsNullOrEmpty(range) Then
                Ranges.Enqueue(range)
                Dim parts As String() = range.Substring(6).Split("-"c)
                first = Long.Parse(parts(0))
                If parts(1) <> "" Then last = Math.Min(Long.Parse(parts(1)), data.Length - 1)
                ctx.Response.StatusCode = 206
                ctx.Response.AddHeader("Content-Range", String.Format("bytes {0}-{1}/{2}", first, last, data.Length))
            End If
            ctx.Response.ContentLength64 = last - first + 1
            Dim pos As Long = first
            Do While pos <= last
                Dim n As Integer = CInt(Math.Min(8192, last - pos + 1))
                ctx.Response.OutputStream.Write(data, CInt(pos), n)
                pos += n
                If Delay > 0 Then Thread.Sleep(Delay)
            Loop
            ctx.Response.Close()
        Catch
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Close()
    End Sub
End Class
