' Stand-in for the vendor's web services (not the real ones): the program's version check and its
' update packages, the core module's version check and Core.zip, and the report uploads. Every
' reply is computed from the request and the folder:
'   <folder>/vendor/update/<name>_<x.y.z>.zip   program packages; the highest version is offered
'   <folder>/vendor/core/Core.zip               the core module (an assembly); its FileVersion is offered
'   <folder>/vendor/reports/<kind>.log          every report received is appended here
Imports System.Net
Imports System.IO
Imports System.IO.Compression

Partial Public Module Program

    ''' <summary>Adds the vendor routes to the handler list; called once from Main.</summary>
    Private Sub RegisterVendor()
        Handlers.Add(AddressOf ServeVendor)
    End Sub

    Private Function ServeVendor(ctx As HttpListenerContext, folder As String) As Boolean
        Dim path As String = ctx.Request.Url.AbsolutePath
        If Not path.StartsWith("/vendor/") Then Return False
        Dim root As String = IO.Path.Combine(folder, "vendor")
        Dim rest As String = path.Substring("/vendor/".Length)
        Dim baseUrl As String = ctx.Request.Url.GetLeftPart(UriPartial.Authority) & "/vendor/"

        If rest = "version" Then
            ' "OK" + version in 8 characters + URL of the package, or "NO" when nothing is newer.
            Dim asked As Version = ParseVersion(ctx.Request.QueryString("v"))
            Dim best As String = Nothing, bestVer As Version = asked
            Dim dir As String = IO.Path.Combine(root, "update")
            If Directory.Exists(dir) Then
                For Each f In Directory.GetFiles(dir, "*.zip")
                    Dim n As String = IO.Path.GetFileNameWithoutExtension(f)
                    Dim v As Version = ParseVersion(n.Substring(n.LastIndexOf("_"c) + 1))
                    If v IsNot Nothing AndAlso (bestVer Is Nothing OrElse v > bestVer) Then best = f : bestVer = v
                Next
            End If
            If best Is Nothing Then
                Reply(ctx, 200, "text/plain", "NO")
            Else
                Dim n As String = IO.Path.GetFileNameWithoutExtension(best)
                Reply(ctx, 200, "text/plain", "OK" & n.Substring(n.LastIndexOf("_"c) + 1).PadRight(8).Substring(0, 8) & baseUrl & "update/" & Uri.EscapeDataString(IO.Path.GetFileName(best)))
            End If
            Return True
        End If

        If rest.StartsWith("update/") Then
            Dim f As String = IO.Path.Combine(root, "update", IO.Path.GetFileName(Uri.UnescapeDataString(rest.Substring(7))))
            If Not File.Exists(f) Then Return False
            If ctx.Request.HttpMethod = "HEAD" Then
                ctx.Response.ContentLength64 = New FileInfo(f).Length
                ctx.Response.Close()
            Else
                ReplyFile(ctx, f)
            End If
            Return True
        End If

        If rest = "core" Then
            ' 10 characters of status, then the URL of update.zip (holding Core.zip) when the
            ' module here is newer than the one asked about; an empty URL otherwise.
            Dim core As String = IO.Path.Combine(root, "core", "Core.zip")
            Dim url As String = ""
            If File.Exists(core) Then
                Dim have As Version = ParseVersion(FileVersionInfo.GetVersionInfo(core).FileVersion)
                Dim asked As Version = ParseVersion(ctx.Request.QueryString("v"))
                If have IsNot Nothing AndAlso (asked Is Nothing OrElse have > asked) Then url = baseUrl & "core/update.zip"
            End If
            Reply(ctx, 200, "text/plain", If(url = "", "NO", "OK").PadRight(10) & url)
            Return True
        End If

        If rest = "core/update.zip" Then
            Dim core As String = IO.Path.Combine(root, "core", "Core.zip")
            If Not File.Exists(core) Then Return False
            Dim zipPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "vendor-update-" & Guid.NewGuid().ToString("N") & ".zip")
            Using z As ZipArchive = ZipFile.Open(zipPath, ZipArchiveMode.Create)
                z.CreateEntryFromFile(core, "Core.zip")
            End Using
            Try
                ReplyFile(ctx, zipPath)
            Finally
                File.Delete(zipPath)
            End Try
            Return True
        End If

        If rest.StartsWith("report/") AndAlso ctx.Request.HttpMethod = "POST" Then
            ' Appends the report to reports/<kind>.log and accepts it with "OK".
            Dim kind As String = IO.Path.GetFileName(rest.Substring(7))
            If kind = "" Then Return False
            Dim body As String
            Using r As New StreamReader(ctx.Request.InputStream, Text.Encoding.UTF8)
                body = r.ReadToEnd()
            End Using
            Dim dir As String = IO.Path.Combine(root, "reports")
            Directory.CreateDirectory(dir)
            SyncLock Handlers
                File.AppendAllText(IO.Path.Combine(dir, kind & ".log"), DateTime.UtcNow.ToString("o") & vbTab & body.Replace(vbCr, " ").Replace(vbLf, " ") & vbLf)
            End SyncLock
            Reply(ctx, 200, "text/plain", "OK")
            Return True
        End If

        Return False
    End Function

    Private Function ParseVersion(s As String) As Version
        If String.IsNullOrEmpty(s) Then Return Nothing
        Dim v As Version = Nothing
        If Version.TryParse(s.Trim(), v) Then Return v
        Return Nothing
    End Function
End Module
