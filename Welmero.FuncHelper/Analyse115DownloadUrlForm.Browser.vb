' Drives an embedded web browser through logout, login and captcha posts to 115 and pulls a
' download link out of the page that ends up loaded. Each of the three wait methods navigates,
' then polls _pageAnalysed every 0.2 seconds until a stop request, closing, or a timeout, and
' returns the shared _analyseResults and _uploadStatus. Browser events send login pages back to
' SourceUrl. Every other completed document starts bgwAnalyseContent, whose RunAnalysis reads the
' page HTML on the UI thread and passes it to ParseDownloadUrls. That work ends when a link or a
' captcha request appears, which sets _pageAnalysed and releases the waiting method.
Imports System.Text
Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.CoreFoundation.FileHelper
Imports Welmero.CoreFoundation.HtmlHelper
Imports Welmero.CoreFoundation.XmlHelper

Partial Public Class Analyse115DownloadUrlForm
    Inherits Welmero.Components.tbBaseGuiForm

#Region "字段"
    ''' <summary>
    ''' Checked on each pass of every polling loop here, so that a wait ends as soon as it becomes
    ''' True.
    ''' </summary>
    Private bIsClosed As Boolean
#End Region

    ''' <summary>
    ''' Relies on _pageAnalysed being False on entry, since only VerifyAndWait resets it. The
    ''' returned dictionary is the _analyseResults instance itself, so a later Clear empties it too.
    ''' </summary>
    Private Function LogoutAndWait(ByRef bIsLogout As Boolean, ByRef status As UploadSoftStatus, ByVal headersFormat As String) As Dictionary(Of String, String)
        Dim dicResult As New Dictionary(Of String, String)
        Me.SourceUrl = Me.Url
        _analyseResults.Clear()
        ' -1 means no status yet; an early return for _stopRequested or bIsClosed leaves
        ' status untouched.
        _uploadStatus = -1
        ' When bIsLogout is True, the source page is simply reloaded. Otherwise the logout form is
        ' posted with SourceUrl filled into its ASCII-encoded body.
        If bIsLogout Then
            wbNavigate.Navigate(Me.SourceUrl)
        Else
            wbNavigate.Navigate(RegularClass.GetInstance().Logout115Url, "", System.Text.Encoding.ASCII.GetBytes(String.Format(RegularClass.GetInstance().Logout115PostData, Me.SourceUrl)), String.Format(headersFormat, "用户115"))
        End If
        Dim dt As DateTime = DateTime.Now
        Do While Not _pageAnalysed
            If Me._stopRequested Then Return dicResult
            If Me.bIsClosed Then Return dicResult
            Utility.WaitSeconds(0.2)
            ' If this limit is reached, whatever _analyseResults and _uploadStatus hold at that
            ' moment is still returned, which may be empty and -1.
            If DateTime.Now.Subtract(dt).TotalSeconds >= 10 Then
                Exit Do
            End If
        Loop
        dicResult = _analyseResults
        status = _uploadStatus
        Return dicResult
    End Function

    Private Function LoginAndWait(ByVal keyUser As KeyValuePair(Of String, String), ByRef isAccountFromUser As Boolean, ByRef status As UploadSoftStatus, ByVal headersFormat As String) As Dictionary(Of String, String)
        Dim dicResult As New Dictionary(Of String, String)
        Me.SourceUrl = Me.Url
        ' Clearing the sign, the captcha picture and the redirect flag lets a fresh login fetch a
        ' new captcha and lets the navigation handlers redirect back to SourceUrl once more.
        _uploadStatus = -1
        _verifySign = String.Empty
        picCheckCode.Image = Nothing
        _redirectedToSource = False
        ' A supplied account sets isAccountFromUser True; otherwise one is asked for, and an empty key
        ' cancels the whole parse.
        If Not String.IsNullOrEmpty(keyUser.Key) Then
            isAccountFromUser = True
        Else
            isAccountFromUser = False
            keyUser = Me.Get115Account()
        End If
        If String.IsNullOrEmpty(keyUser.Key) Then
            Common.Log("没有提供有效帐号，已取消115地址解析操作。")
            Return dicResult
        End If
        ' Posts the login form as UTF-8. The account key, the account value and the current Url
        ' are each URL-encoded before being formatted into Login115PostData.
        wbNavigate.Navigate(RegularClass.GetInstance().Login115Url, "", System.Text.Encoding.UTF8.GetBytes(String.Format(RegularClass.GetInstance().Login115PostData, System.Web.HttpUtility.UrlEncode(keyUser.Key), System.Web.HttpUtility.UrlEncode(keyUser.Value), System.Web.HttpUtility.UrlEncode(Me.Url))), String.Format(headersFormat, "用户115"))
        Dim dt As DateTime = DateTime.Now
        Do While Not _pageAnalysed
            If Me._stopRequested Then Return dicResult
            If Me.bIsClosed Then Return dicResult
            Utility.WaitSeconds(0.2)
            ' Login gets 15 seconds rather than 10, since it may pass through redirects before the
            ' source page is analysed.
            If DateTime.Now.Subtract(dt).TotalSeconds >= 15 Then
                Exit Do
            End If
        Loop
        dicResult = _analyseResults
        status = _uploadStatus
        Return dicResult
    End Function

    Private Function VerifyAndWait(ByVal keyUser As KeyValuePair(Of String, String), ByRef isAccountFromUser As Boolean, ByRef status As UploadSoftStatus, ByVal headersFormat As String) As Dictionary(Of String, String)
        Dim dicResult As New Dictionary(Of String, String)
        Me.SourceUrl = Me.Url
        _analyseResults.Clear()
        _uploadStatus = -1
        ' Unlike the other two wait methods, this one resets _pageAnalysed itself, so the loop
        ' below waits for the analysis of the page that answers the captcha.
        _pageAnalysed = False
        Me.ApplyView(Analyse115DownloadUrlForm.View.Analyse)
        ' Posts the trimmed captcha text together with the sign taken from the captcha page back
        ' to the current Url. The header placeholder receives SourceUrl here.
        wbNavigate.Navigate(Me.Url, "", System.Text.Encoding.UTF8.GetBytes(String.Format(RegularClass.GetInstance().VerifyPostString, txtInput.Text.Trim, Me._verifySign)), String.Format(headersFormat, Me.SourceUrl))
        Dim dt As DateTime = DateTime.Now
        Do While Not _pageAnalysed
            If Me._stopRequested Then Return dicResult
            If Me.bIsClosed Then Return dicResult
            Utility.WaitSeconds(0.2)
            If DateTime.Now.Subtract(dt).TotalSeconds >= 10 Then
                Exit Do
            End If
        Loop
        dicResult = _analyseResults
        status = _uploadStatus
        Return dicResult
    End Function

    ''' <summary>
    ''' Checks the page in a fixed order: expired gives DeleteFromServer, missing gives NotExist,
    ''' any CannotAnlayseList entry gives CannotAnalyse, then the captcha check, and finally the
    ''' link pattern. Each check uses IndexOf &gt; 0, so a marker at position 0 is not counted.
    ''' Status is only assigned when one of these cases is met.
    ''' </summary>
    Private Function ParseDownloadUrls(ByVal str115Html As String, ByRef status As UploadSoftStatus) As Dictionary(Of String, String)
        Dim dicResult As New Dictionary(Of String, String)
        If str115Html.Length = 0 Then Return dicResult
        If dicResult.Count = 0 AndAlso str115Html.IndexOf(RegularClass.GetInstance().OutDateString) > 0 Then
            status = UploadSoftStatus.DeleteFromServer
            Return dicResult
        End If
        If dicResult.Count = 0 AndAlso str115Html.IndexOf(RegularClass.GetInstance().NotExistString) > 0 Then
            status = UploadSoftStatus.NotExist
            Return dicResult
        End If
        If dicResult.Count = 0 AndAlso Not IsAnalysable(str115Html) Then
            status = UploadSoftStatus.CannotAnalyse
            Return dicResult
        End If
        Dim strRegular, strResult As String
        Dim dt As DataTable
        strRegular = String.Empty
        dt = Nothing
        If dicResult.Count = 0 AndAlso str115Html.Contains(RegularClass.GetInstance().VerifyIdentifier) Then

            ' The captcha picture is fetched only once per login, because LoginAndWait clears it.
            ' A second captcha page after that is only logged.
            If Me.picCheckCode.Image Is Nothing Then
                Me.picCheckCode.Image = GetRegCodePic(wbNavigate, "", RegularClass.GetInstance().VerifyImageSrc, RegularClass.GetInstance().VerifyImageAlt)
            Else
                Common.Log("多余的验证码：" & str115Html)
            End If

            ' The sign is parsed only while it is empty, so it is taken from the first captcha
            ' page and kept for VerifyAndWait.
            If Me._verifySign.Length = 0 Then
                strRegular = RegularClass.GetInstance().VerifyRandomCode
                strResult = ""
                dt = Me.GetMatchStrings(str115Html, New String() {strRegular}, New String() {"验证码判断"})
                If Not (dt Is Nothing) AndAlso dt.Rows.Count > 0 Then
                    For Each dr As DataRow In dt.Rows
                        Dim sValue As String = System.Web.HttpUtility.HtmlDecode(System.Web.HttpUtility.UrlDecode(dr("验证码判断").ToString))
                        If sValue.Trim.Length > 0 Then
                            strResult = sValue
                            Exit For
                        End If
                    Next
                End If
                If strResult.Length > 0 Then
                    ' Takes the text between "&sign=" and the following "&time=". For
                    ' "a.php?x=1&sign=abc&time=5", nIndex is 9 and nIndexSign is 18, so
                    ' Substring(15, 18 - 9 - 6) gives "abc".
                    Dim nIndex As Integer = strResult.IndexOf("&sign=")
                    If nIndex > 0 Then
                        Dim nIndexSign As Integer = strResult.IndexOf("&time=", nIndex + 1)
                        If nIndexSign > nIndex Then
                            Me._verifySign = strResult.Substring(nIndex + 6, nIndexSign - nIndex - 6)
                        End If
                    End If
                End If
                If Me._verifySign.Length = 0 Then
                    Common.Log("解析验证码失败：" & str115Html)
                End If
            End If

            ' InputCheckCode is reported only when both the picture and the sign exist. Otherwise
            ' status is left as it was, and RunAnalysis keeps polling.
            If Not Me.picCheckCode.Image Is Nothing AndAlso Me._verifySign.Length > 0 Then
                status = UploadSoftStatus.InputCheckCode
            End If
            ' A captcha page always returns an empty dictionary, so no link is read from it.
            Return dicResult
        End If
        strRegular = RegularClass.GetInstance().RegularFor115
        dt = Me.GetMatchStrings(str115Html, New String() {strRegular}, New String() {"是否登录115判断"})
        If Not (dt Is Nothing) AndAlso dt.Rows.Count > 0 Then
            For Each dr As DataRow In dt.Rows
                ' Each match is URL-decoded first and then HTML-decoded. The first non-blank
                ' result is stored under the Others key.
                strResult = System.Web.HttpUtility.HtmlDecode(System.Web.HttpUtility.UrlDecode(dr("是否登录115判断").ToString))
                If strResult.Trim.Length > 0 AndAlso Not dicResult.ContainsKey(Download115Type.Telecom.ToString) Then '电信1M是要免费的，所以每个IP只需要解析一个IP地址就行，即通过“1M免费解析”解析出来的地址，其它的地址不需要再解析，减轻115压力
                    dicResult.Add(Download115Type.Others.ToString, strResult)
                    status = UploadSoftStatus.Analysed
                    Exit For
                End If
            Next
        End If
        Return dicResult
    End Function

    ''' <summary>
    ''' Scans CannotAnlayseList from its last entry to its first and stops at the first marker found
    ''' past position 0. An empty list therefore counts as analysable.
    ''' </summary>
    Private Function IsAnalysable(ByVal str115Html As String) As Boolean
        Dim bCanParse As Boolean = True
        Dim nIndex As Integer = -1
        Dim list As List(Of String) = RegularClass.GetInstance().CannotAnlayseList
        For j As Integer = list.Count - 1 To 0 Step -1
            nIndex = str115Html.IndexOf(list(j))
            If nIndex > 0 Then
                bCanParse = False
                Exit For
            End If
        Next
        Return bCanParse
    End Function


    Private Sub OnBrowserNewWindow3(ByVal sender As Welmero.Components.tbWebBrowserEx, ByRef ppDisp As Object, ByRef Cancel As Boolean, ByVal flags As UInteger, ByVal targetFrameName As String, ByVal postData As String) Handles wbNavigate.NewWindow3
        ' Every popup is logged, but it is cancelled only once the form has been disposed.
        Common.Log("不允许弹窗，被屏蔽的弹出窗口：" & postData)
        If Me.IsDisposed = True Then
            Cancel = True
        End If
    End Sub

    Private Sub OnBrowserNewWindow(o As Object, e As System.ComponentModel.CancelEventArgs) Handles wbNavigate.NewWindow
        Common.Log("不允许关闭web浏览器")
        If Me.IsDisposed = True Then
            e.Cancel = True
        End If
    End Sub

    Private Sub OnBrowserNavigating(sender As Object, e As System.Windows.Forms.WebBrowserNavigatingEventArgs)
        Dim strUrl As String = e.Url.ToString
        Common.Log("禁止web浏览器跳转：" & strUrl)
        If Me.IsDisposed Then
            e.Cancel = True
        End If
    End Sub

    Private Sub OnBrowserNavigated(sender As Object, e As System.Windows.Forms.WebBrowserNavigatedEventArgs)
        Dim strUrl As String
        strUrl = e.Url.ToString
        Common.Log("Navigated url：" & strUrl)
        If Me.IsDisposed Then
            Exit Sub
        End If
        If Me._redirectedToSource Then
            Exit Sub
        End If
        ' The comparison ignores case. A match redirects to SourceUrl once, and
        ' _redirectedToSource then blocks any further redirects until LoginAndWait clears it.
        If String.Compare(strUrl, RegularClass.GetInstance().LoginInputUrl, True) = 0 Then
            Me._redirectedToSource = True
            wbNavigate.Navigate(Me.SourceUrl)
        End If
    End Sub

    Private Sub OnDocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        Dim strUrl As String = e.Url.ToString
        Common.Log("DocumentCompleted url：" & strUrl)
        If Not Me._redirectedToSource Then
            ' A login result, a login bridge, or any URL containing "/login/" is sent back to
            ' SourceUrl without being analysed. This applies only before the first redirect.
            If strUrl.Contains(RegularClass.GetInstance().LoginResultUrl) OrElse strUrl.Contains(RegularClass.GetInstance().LoginBridgeNewUrl) OrElse strUrl.Contains("/login/") Then
                Me._redirectedToSource = True
                wbNavigate.Navigate(Me.SourceUrl)
                Exit Sub
            End If
        End If
        ' A completion that arrives while the worker is still busy is dropped rather than queued.
        If Not bgwAnalyseContent.IsBusy Then
            bgwAnalyseContent.RunWorkerAsync(strUrl)
        End If
    End Sub

    Private Sub OnAnalyseContentDoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwAnalyseContent.DoWork
        Try
            Dim strCurUrl As String = CStr(e.Argument)
            ' Any exception from the analysis is swallowed here, so a failure only shows up as the
            ' waiting method timing out.
            If Len(strCurUrl) > 0 Then
                Me.RunAnalysis(strCurUrl, True)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RunAnalysis(ByVal strUrl As String, ByVal bWaitResult As Boolean)
        Try
            ' Nothing is done once a link is already stored or a captcha is pending. Those results
            ' stay until a wait method clears them.
            If Not (_analyseResults.Count > 0 OrElse _uploadStatus = UploadSoftStatus.InputCheckCode) Then
                Dim strHtml As String = ""
                Try
                    ' A quick first look at the active element catches the terminal pages:
                    ' expired, missing, or unanalysable. These end the wait at once with
                    ' _pageAnalysed set.
                    strHtml = GetPageHtml(False)
                    If Not String.IsNullOrEmpty(strHtml) Then
                        If strHtml.IndexOf(RegularClass.GetInstance().OutDateString) > 0 OrElse strHtml.IndexOf(RegularClass.GetInstance().NotExistString) > 0 OrElse Not IsAnalysable(strHtml) Then
                            _analyseResults = ParseDownloadUrls(strHtml, _uploadStatus)
                            _pageAnalysed = True
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                End Try
                Dim dtStart As DateTime = DateTime.Now
                ' Polls the whole body for about 25 seconds. Statuses other than InputCheckCode
                ' that are found inside this loop do not end it early.
                Do While _analyseResults.Count <= 0 AndAlso _uploadStatus <> UploadSoftStatus.InputCheckCode AndAlso DateTime.Now.Subtract(dtStart).Seconds <= 25
                    If Me._stopRequested Then Exit Do
                    If Me.bIsClosed Then Exit Do
                    strHtml = GetPageHtml(True)
                    If Not String.IsNullOrEmpty(strHtml) Then
                        _analyseResults = ParseDownloadUrls(strHtml, _uploadStatus)
                    End If
                    ' With bWaitResult False, the page is read only once.
                    If Not bWaitResult Then Exit Do
                    If _analyseResults.Count = 0 Then
                        Utility.WaitSeconds(0.2)
                    End If
                Loop
            End If
        Catch ex As Exception
            Common.Log("RunAnalysis error: " & ex.ToString())
        End Try
        ' _pageAnalysed is set only for a found link or a pending captcha. Any other outcome
        ' leaves the waiting method to run until its own timeout.
        If _analyseResults.Count > 0 OrElse _uploadStatus = UploadSoftStatus.InputCheckCode Then
            _pageAnalysed = True
        End If
    End Sub

    Private Function GetPageHtml(ByVal wholeBody As Boolean) As String
        Dim strResult As String = String.Empty
        ' RunAnalysis calls this from the background worker, so the call is marshalled onto the
        ' browser's thread before the document is touched.
        If wbNavigate.InvokeRequired Then
            strResult = CStr(wbNavigate.Invoke(New GetPageHtmlHandler(AddressOf GetPageHtml), wholeBody))
        ElseIf wholeBody Then
            ' wholeBody selects the body's InnerHtml. Otherwise the active element's InnerHtml is
            ' used. If the chosen element is missing, the result is an empty string.
            If wbNavigate.Document.Body IsNot Nothing Then
                strResult = wbNavigate.Document.Body.InnerHtml
            End If
        Else
            If wbNavigate.Document.ActiveElement IsNot Nothing Then
                strResult = wbNavigate.Document.ActiveElement.InnerHtml
            End If
        End If
        Return strResult
    End Function

End Class
