' Stand-in for 115's share service and its helpers (not the real servers), under /115/ of the web
' stand-in. Every reply is computed from the request and the folder <folder>/115:
'   /115/s/<name>[?mirrors=Telecom,Unicom,...]  share page of the file <name>: one mirror link per ISP
'        (default Telecom,Unicom,CNC,Backup,Homekong; "mirrors=" lists none); a name listed in
'        removed.txt gives the expired page, any other unknown name the missing page. A POST gets the
'        same page gzip-compressed (the core module's PostAndDecode).
'   /115/m/<isp>/<name>      the file itself (Range honoured)
'   /115/isp[?dw=<name>]     the ISP lookup {"dw":"..."}: the request's dw, else the first line of isp.txt
'   /115/account             the vendor's account service: {"account","password"} from account.txt
'                            ("account:password"), {} without it
'   /115/easou/<name>        Xunlei/Easou page with the encrypted-key link to the file
'   /115/dbank/<name>[?enc=1] Dbank page with the direct address (enc=1: the encrypted form only)
Imports System.Net
Imports System.Web

Partial Public Module Program
    Private Sub RegisterShare115()
        Handlers.Add(AddressOf Serve115)
    End Sub

    Private ReadOnly DefaultMirrors As String() = {"Telecom", "Unicom", "CNC", "Backup", "Homekong"}

    Private Function Serve115(ctx As HttpListenerContext, folder As String) As Boolean
        Dim path As String = ctx.Request.Url.AbsolutePath
        If Not path.StartsWith("/115/") Then Return False
        Dim dir As String = IO.Path.Combine(folder, "115")
        Dim parts As String() = path.Substring(5).Split("/"c)
        Dim server As String = ctx.Request.Url.GetLeftPart(UriPartial.Authority)
        Dim name As String = Uri.UnescapeDataString(parts(parts.Length - 1))
        Dim file As String = IO.Path.Combine(dir, IO.Path.GetFileName(name))
        Dim exists As Boolean = name.Length > 0 AndAlso IO.File.Exists(file)
        Select Case parts(0)
            Case "s"
                Dim body As String
                If exists Then
                    Dim query As String = ctx.Request.QueryString("mirrors")
                    Dim isps As String() = If(query Is Nothing, DefaultMirrors, query.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries))
                    Dim links As New Text.StringBuilder()
                    For Each isp As String In isps
                        links.AppendFormat("<li><a class=""mirror"" data-isp=""{0}"" href=""{1}"">{0}</a></li>" & vbLf,
                                           HttpUtility.HtmlEncode(isp), HttpUtility.HtmlEncode(MirrorUrl(server, isp, name)))
                    Next
                    body = String.Format("<div class=""share""><h2 class=""file-name"">{0}</h2><span class=""file-size"">{1}</span>" & vbLf & "<ul class=""mirrors"">" & vbLf & "{2}</ul></div>",
                                         HttpUtility.HtmlEncode(name), New IO.FileInfo(file).Length, links)
                ElseIf Listed(IO.Path.Combine(dir, "removed.txt"), name) Then
                    body = "<div class=""error"">文件已过期: " & HttpUtility.HtmlEncode(name) & "</div>"
                Else
                    body = "<div class=""error"">文件不存在: " & HttpUtility.HtmlEncode(name) & "</div>"
                End If
                Dim html As String = "<html><head><meta charset=""utf-8""><title>115 share</title></head><body>" & vbLf & body & vbLf & "</body></html>"
                If ctx.Request.HttpMethod = "POST" Then
                    ReplyGzip(ctx, html)
                Else
                    Reply(ctx, 200, "text/html", html)
                End If
            Case "m"
                If Not exists Then Return False
                ReplyFile(ctx, file)
            Case "isp"
                Dim dw As String = ctx.Request.QueryString("dw")
                If dw Is Nothing Then dw = FirstLine(IO.Path.Combine(dir, "isp.txt"))
                Reply(ctx, 200, "application/json", "{""dw"":""" & HttpUtility.JavaScriptStringEncode(dw) & """}")
            Case "account"
                Dim account As String = FirstLine(IO.Path.Combine(dir, "account.txt"))
                Dim i As Integer = account.IndexOf(":"c)
                Reply(ctx, 200, "application/json", If(i > 0, "{""account"":""" & HttpUtility.JavaScriptStringEncode(account.Substring(0, i)) & """,""password"":""" & HttpUtility.JavaScriptStringEncode(account.Substring(i + 1)) & """}", "{}"))
            Case "easou"
                If Not exists Then Return False
                Reply(ctx, 200, "text/html", "<html><body><a class=""download"" href=""" & server & "/115/easou/go?eid=" & HttpUtility.UrlEncode(MirrorUrl(server, "Others", name)) & """>" & HttpUtility.HtmlEncode(name) & "</a></body></html>")
            Case "dbank"
                If Not exists Then Return False
                Dim link As String = If(ctx.Request.QueryString("enc") = "1",
                    "<a class=""file"" data-eid=""" & Math.Abs(name.GetHashCode()) & """ data-key=""" & New IO.FileInfo(file).Length & """>",
                    "<a class=""file"" data-direct=""" & HttpUtility.UrlEncode(MirrorUrl(server, "Others", name)) & """>")
                Reply(ctx, 200, "text/html", "<html><body>" & link & HttpUtility.HtmlEncode(name) & "</a></body></html>")
            Case Else
                Return False
        End Select
        Return True
    End Function

    Private Function MirrorUrl(server As String, isp As String, name As String) As String
        Return server & "/115/m/" & Uri.EscapeDataString(isp) & "/" & Uri.EscapeDataString(name)
    End Function

    Private Function FirstLine(path As String) As String
        If Not IO.File.Exists(path) Then Return ""
        For Each line As String In IO.File.ReadAllLines(path)
            If line.Trim().Length > 0 Then Return line.Trim()
        Next
        Return ""
    End Function

    Private Function Listed(path As String, name As String) As Boolean
        Return IO.File.Exists(path) AndAlso Array.IndexOf(Array.ConvertAll(IO.File.ReadAllLines(path), Function(l) l.Trim()), name) >= 0
    End Function

    Private Sub ReplyGzip(ctx As HttpListenerContext, body As String)
        Dim data As Byte() = Text.Encoding.UTF8.GetBytes(body)
        Using ms As New IO.MemoryStream()
            Using gz As New IO.Compression.GZipStream(ms, IO.Compression.CompressionMode.Compress, True)
                gz.Write(data, 0, data.Length)
            End Using
            data = ms.ToArray()
        End Using
        ctx.Response.StatusCode = 200
        ctx.Response.ContentType = "text/html; charset=utf-8"
        ctx.Response.ContentLength64 = data.Length
        ctx.Response.OutputStream.Write(data, 0, data.Length)
        ctx.Response.Close()
    End Sub
End Module
