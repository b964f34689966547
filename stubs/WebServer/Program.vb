' Stand-in for the vendor's and 115's web servers (not the real services): one HttpListener on
' 127.0.0.1 that computes each reply from the request and from the files of its folder.
' Usage: WebServer.exe <folder> [prefix]   (prefix default http://127.0.0.1:8088/)
Imports System.Net

Partial Public Module Program
    ''' <summary>Each area's handler answers a request it knows and returns True; else False.</summary>
    Private ReadOnly Handlers As New List(Of Func(Of HttpListenerContext, String, Boolean))

    Public Sub Main(args As String())
        Dim folder As String = If(args.Length > 0, args(0), Environment.CurrentDirectory)
        Dim prefix As String = If(args.Length > 1, args(1), "http://127.0.0.1:8088/")
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine("listening on " & prefix & " serving " & folder)
        RegisterShare115()
        RegisterVendor()
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(ctx, folder))
        Loop
    End Sub

    Private Sub Serve(ctx As HttpListenerContext, folder As String)
        Try
            Dim handled As Boolean = False
            For Each h In Handlers
                If h(ctx, folder) Then handled = True : Exit For
            Next
            If Not handled Then Reply(ctx, 404, "text/plain", "not found")
        Catch ex As Exception
            Try
                Reply(ctx, 500, "text/plain", ex.Message)
            Catch
            End Try
        End Try
    End Sub

    Public Sub Reply(ctx As HttpListenerContext, status As Integer, contentType As String, body As String)
        Dim data As Byte() = Text.Encoding.UTF8.GetBytes(body)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = contentType & "; charset=utf-8"
        ctx.Response.ContentLength64 = data.Length
        ctx.Response.OutputStream.Write(data, 0, data.Length)
        ctx.Response.Close()
    End Sub

    ''' <summary>Sends a file, honouring a "Range: bytes=a-b" request with 206.</summary>
    Public Sub ReplyFile(ctx As HttpListenerContext, path As String)
        Dim len As Long = New IO.FileInfo(path).Length
        Dim first As Long = 0, last As Long = len - 1
        Dim range As String = ctx.Request.Headers("Range")
        If Not String.IsNullOrEmpty(range) AndAlso range.StartsWith("bytes=") Then
            Dim parts As String() = range.Substring(6).Split("-"c)
            If parts(0) <> "" Then first = Long.Parse(parts(0))
            If parts.Length > 1 AndAlso parts(1) <> "" Then last = Math.Min(Long.Parse(parts(1)), len - 1)
            ctx.Response.StatusCode = 206
            ctx.Response.AddHeader("Content-Range", String.Format("bytes {0}-{1}/{2}", first, last, len))
        Else
            ctx.Response.StatusCode = 200
        End If
        ctx.Response.AddHeader("Accept-Ranges", "bytes")
        ctx.Response.ContentType = "application/octet-stream"
        ctx.Response.ContentLength64 = Math.Max(0, last - first + 1)
        Using fs As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            fs.Seek(first, IO.SeekOrigin.Begin)
            Dim buf(65535) As Byte, left As Long = last - first + 1
            Do While left > 0
                Dim n As Integer = fs.Read(buf, 0, CInt(Math.Min(buf.Length, left)))
                If n <= 0 Then Exit Do
                ctx.Response.OutputStream.Write(buf, 0, n)
                left -= n
            Loop
        End Using
        ctx.Response.Close()
    End Sub
End Module
