' Holds the form's helper routines: regex matching into a sorted DataTable, an ISP name and a 115
' account cached in ini settings, a map from ISP name to a Download115Type, gzip-decoded POST
' requests, a wait for a verification code, and copying a page image through the clipboard.
' PostAndDecode sends its request through GzipRequestBytes and turns the reply bytes into UTF-8
' text. WaitForCheckCode shares the flags _codeEntered, _stopRequested and CodeRefreshed with the
' code that sets them, and polls them until one changes. GetRegCodePic runs on the thread that
' owns wbNavigate, re-invoking itself there when needed.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports Welmero.CoreFoundation

Partial Public Class Analyse115DownloadUrlForm
    Inherits Welmero.Components.tbBaseGuiForm

    ''' <summary>
    ''' Read only by WaitForCheckCode's polling loop; while it is True, that method stops waiting on
    ''' its first check.
    ''' </summary>
    Private CodeRefreshed As Boolean

    ''' <summary>
    ''' Adds one row per match of each non-empty pattern, then returns a copy sorted by match
    ''' position; e.g. patterns {"a(?&lt;x&gt;b)", "c"} on "cab" give "ab" at Index 1 and "c" at
    ''' Index 0, so "c" comes first.
    ''' </summary>
    Public Shared Function GetMatchStrings(ByVal strInput As String, ByVal patterns() As String, ByVal groupNames() As String) As DataTable
        'groupNames数组不为0时，确保groupNames中的列名在patterns中存在.否则会返回一个列没有值的行
        Const IndexColumnName As String = "Index"
        Const PatternName As String = "PatternName"
        Const ValueColumnName As String = "Value"
        Const GroupColumnName As String = "GroupName"
        Dim results As New DataTable("MatchStrings")
        Dim addedRow As DataRow
        results.Columns.Add(New DataColumn(IndexColumnName, GetType(Integer)))
        results.Columns.Add(New DataColumn(PatternName, GetType(String)))
        results.Columns.Add(New DataColumn(ValueColumnName, GetType(String)))
        ' The GroupName column exists whenever the array is non-empty, even if every name is
        ' blank; in that case it stays DBNull.
        If groupNames.Length > 0 Then
            results.Columns.Add(New DataColumn(GroupColumnName, GetType(String)))
        End If
        For Each g As String In groupNames
            ' Blank names get no column, but a repeated name makes Columns.Add throw
            ' DuplicateNameException.
            If g.Trim = String.Empty Then
                Continue For
            End If
            results.Columns.Add(New DataColumn(g, GetType(String)))
        Next
        For Each p As String In patterns
            If p = String.Empty Then
                Continue For
            End If
            ' IgnorePatternWhitespace drops unescaped spaces in patterns, so a literal space must
            ' be escaped; an invalid pattern throws out of this method.
            Dim r As New Regex(p, RegexOptions.Multiline Or RegexOptions.Compiled Or RegexOptions.IgnorePatternWhitespace)
            Dim m As Match = r.Match(strInput)
            While m.Success
                Dim groups As GroupCollection = m.Groups
                Dim key As String
                addedRow = results.NewRow
                addedRow(IndexColumnName) = m.Index
                addedRow(PatternName) = p
                addedRow(ValueColumnName) = m.ToString
                For Each key In groupNames
                    If key.Trim = String.Empty Then
                        Continue For
                    End If
                    addedRow(key) = groups(key).ToString
                    If groups(key).ToString = String.Empty Then
                        Continue For
                    End If
                    ' Each later group that captured text overwrites this, so GroupName ends as
                    ' the last listed group with a non-empty value.
                    addedRow(GroupColumnName) = key
                Next
                results.Rows.Add(addedRow)
                m = m.NextMatch()
            End While
        Next
        results.DefaultView.Sort = IndexColumnName
        ' ToTable builds a new table in the view's sort order, so the caller gets rows ordered by
        ' Index rather than by pattern.
        results = results.DefaultView.ToTable
        Return results
    End Function

    ''' <summary>
    ''' Returns the cached ISP; only when it is empty does it fetch the lookup URL, read the "dw"
    ''' string from the JSON reply and cache it. Parse errors are swallowed and leave the empty
    ''' string.
    ''' </summary>
    Public Function GetCurrentIPS() As String
        Dim isp As String = IniSettingCommon.GetISP
        If isp.Length <= 0 Then
            Dim strContent As String = Common.GetContentStringFromUrl(RegularClass.GetInstance().GetCurrentIPS, System.Text.Encoding.UTF8, 20000)
            If strContent.Length > 0 Then
                Try
                    Dim jValue As JsonObject = CoreFoundation.JSON.parse(strContent)
                    Dim objNode As IJsonType
                    If jValue IsNot Nothing Then
                        If jValue.ContainsKey("dw") Then
                            objNode = jValue("dw")
                            If objNode IsNot Nothing Then
                                If objNode.GetType Is GetType(JsonString) Then
                                    isp = CType(objNode, JsonString).Value
                                End If
                            End If
                            ' Runs whenever the "dw" key exists, even when its value is not a
                            ' string, so an empty ISP can be stored.
                            IniSettingCommon.SetISP(isp)
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        Return isp
    End Function

    ''' <summary>
    ''' A Nothing key in the stored pair marks no cached account; the account is then fetched once
    ''' and written back.
    ''' </summary>
    Private Function Get115Account() As KeyValuePair(Of String, String)
        Dim server115Account As KeyValuePair(Of String, String) = IniSettingCommon.GetServer115Account()
        If server115Account.Key Is Nothing Then
            server115Account = HtmlHelper.Get115UserAccount
            IniSettingCommon.SetServer115Account(server115Account)
        End If
        Return server115Account
    End Function

    ''' <summary>
    ''' Checks the keywords in order and keeps the first hit, so "上海电信" gives Telecom; both 铁通 and
    ''' 长城 map to CNC, and text with no keyword gives Others.
    ''' </summary>
    Public Shared Function GetIPSTypeFromString(ByVal strIPS As String) As String
        GetIPSTypeFromString = Download115Type.Others.ToString
        If strIPS.Contains("电信") Then
            GetIPSTypeFromString = Download115Type.Telecom.ToString
        ElseIf strIPS.Contains("铁通") Then
            GetIPSTypeFromString = Download115Type.CNC.ToString
        ElseIf strIPS.Contains("联通") Then
            GetIPSTypeFromString = Download115Type.Unicom.ToString
        ElseIf strIPS.Contains("长城") Then
            GetIPSTypeFromString = Download115Type.CNC.ToString
        ElseIf strIPS.Contains("备用") Then
            GetIPSTypeFromString = Download115Type.Backup.ToString
        ElseIf strIPS.Contains("港湾") Then
            GetIPSTypeFromString = Download115Type.Homekong.ToString
        End If
    End Function

    ''' <summary>
    ''' Any failure in the request yields Nothing bytes, which becomes an empty string here.
    ''' </summary>
    Private Function PostAndDecode(ByVal url As String, ByVal param() As Byte) As String
        Dim result As String
        Dim replyBytes() As Byte
        replyBytes = GzipRequestBytes(url, param)
        If replyBytes IsNot Nothing Then
            result = System.Text.Encoding.UTF8.GetString(replyBytes)
        Else
            result = String.Empty
        End If
        Return result
    End Function

    ''' <summary>
    ''' POSTs the form body and treats the whole reply as gzip; any exception, including a reply
    ''' that is not gzip, returns Nothing.
    ''' </summary>
    Private Function GzipRequestBytes(ByVal url As String, ByVal param() As Byte) As Byte()
        Dim result As Byte() = Nothing
        Dim reader As IO.Compression.GZipStream = Nothing
        Dim response As HttpWebResponse = Nothing
        Try
            Dim byteCount As Integer
            Dim request As HttpWebRequest = Nothing
            Dim stream As Stream = Nothing
            Dim byteResult As List(Of Byte)
            byteResult = New List(Of Byte)
            Dim buf() As Byte

            request = WebRequest.Create(url)
            request.Method = "POST"
            request.Accept = "*/*"
            request.Referer = "http://www.example/"
            request.Headers.Add("X-Request-Header1", "value1")
            request.ContentType = "application/x-www-form-urlencoded"
            request.Headers.Add("X-Request-Header2", "value2")
            request.UserAgent = "Mozilla/5.0"
            request.KeepAlive = True
            request.Timeout = 20000
            request.Headers.Add("X-Request-Header3", "value3")
            request.Headers.Add("X-Request-Header4", "value4")

            ' With no body, the request is sent without ContentLength or a written stream.
            If param IsNot Nothing Then
                request.ContentLength = param.Length
                stream = request.GetRequestStream() ' 创建一个 stream
                stream.Write(param, 0, param.Length)
                stream.Close()
            End If
            response = request.GetResponse()
            stream = response.GetResponseStream() ' 创建一个 stream

            reader = New IO.Compression.GZipStream(stream, IO.Compression.CompressionMode.Decompress)
            byteCount = 0

            Do
                ' Allocates a new 5012-element buffer on each pass; only the first byteCount bytes
                ' are copied.
                ReDim buf(5011)
                byteCount = reader.Read(buf, 0, buf.Length)
                For i As Integer = 0 To byteCount - 1
                    byteResult.Add(buf(i))
                Next
                ' Lets the form handle pending messages between reads of a slow reply.
                Application.DoEvents()
            Loop While byteCount > 0

            ' The result is set only after the stream is fully read, so a failure part-way through
            ' still returns Nothing.
            result = byteResult.ToArray
            byteResult.Clear()
            stream.Close()
            response.Close()
        Catch ex As Exception
        Finally
            ' Covers the failure path, where the close calls in the Try block were skipped.
            If reader IsNot Nothing Then reader.Close()
            If response IsNot Nothing Then response.Close()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Shows the code view, requires a non-empty _verifySign and a loaded picture, then switches to
    ''' the input view and waits; it returns False at either check or when the wait ends without a
    ''' code.
    ''' </summary>
    Private Function WaitForCheckCode() As Boolean
        WaitForCheckCode = False
        ApplyView(View.VerifyGetCode)
        If _verifySign.Length = 0 Then
            Common.Log("判断是否有验证码的时候出错啦.....")
            Return WaitForCheckCode
        End If
        If picCheckCode.Image Is Nothing Then
            Common.Log("获取验证码完成刷新失败.")
            Return WaitForCheckCode
        End If
        ApplyView(View.VerifyHaveCode)
        ' Polls every 0.2 s with no time limit. The wait ends only when _codeEntered,
        ' _stopRequested or CodeRefreshed is set elsewhere, and this method resets none of them.
        ' Only _codeEntered gives True.
        While Not _codeEntered
            If _stopRequested Then
                Exit While
            End If
            If CodeRefreshed Then
                Exit While
            End If
            Utility.WaitSeconds(0.2)
        End While
        If _codeEntered Then
            WaitForCheckCode = True
        End If
        Return WaitForCheckCode
    End Function

    ''' <summary>
    ''' Finds the image by element id, or by src and alt through GetPicIndex when no id is given,
    ''' selects it in a control range and runs Copy to read it back from the clipboard.
    ''' </summary>
    Public Function GetRegCodePic(ByRef webBrowser As System.Windows.Forms.WebBrowser, ByVal imgID As String, ByVal imgSrc As String, ByVal imgAlt As String) As Image
        Dim domDocument As Object
        Dim controlRange As Object
        Dim i As Integer = -1

        ' Called from another thread, it re-runs itself through wbNavigate.Invoke and returns that
        ' call's image.
        If wbNavigate.InvokeRequired Then
            Return CType(wbNavigate.Invoke(New GetRegCodePicCallback(AddressOf GetRegCodePic), webBrowser,
                                           imgID, imgSrc, imgAlt), Image)
        End If
        Try
            domDocument = webBrowser.Document.DomDocument
            controlRange = domDocument.body.createControlRange()
            Dim imgElement As Object
            ' A non-zero length counts as True, so any non-empty imgID takes the id lookup.
            If imgID.Length Then
                imgElement = webBrowser.Document.All(imgID).DomElement
            Else
                i = GetPicIndex(webBrowser, imgSrc, imgAlt)
                '因为imgID为空，有的页面会刷新两次，第一此图片没有加载完成，因此肯定是Index是-1   
                If i <> -1 Then
                    imgElement = webBrowser.Document.Images(i).DomElement
                Else
                    Return Nothing
                End If
            End If
            controlRange.add(imgElement)
            controlRange.execCommand("Copy", False, Nothing)
            ' Whatever the clipboard held before is replaced by the copy and then cleared, and
            ' GetImage gives Nothing if no image landed there.
            GetRegCodePic = Clipboard.GetImage
            Clipboard.Clear()
        Catch ex As Exception
            ' Any DOM or clipboard error is logged and ends in Nothing, just as a missing image
            ' does.
            Common.LogException(ex.ToString)
            Return Nothing
        End Try
    End Function

End Class
