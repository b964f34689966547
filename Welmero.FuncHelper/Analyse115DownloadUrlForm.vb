' Resolves a 115 download address into one or more mirror URLs and lets the user or a waiting
' caller end up with one of them. AnalyseDownloadUrl first tries page analysis when allowed and
' falls back to Analyse115DownloadUrlByNavigate, which logs in and may pause for a verification
' code. It packs the mirrors and a status into an array that ShowAnalyseResults uses to pick a
' mirror automatically or to build one button per mirror through AddSiteButton. ApplyView switches
' the form between its login, analysis and verification panels from any thread. The methods share
' _analyseUrl, _isAnalysing, _stopRequested and _hasCompleteHandler.
Imports System.Web
Imports Welmero.Components
Imports Welmero.CoreFoundation

Partial Public Class Analyse115DownloadUrlForm
    Inherits tbBaseGuiForm

    ''' <summary>
    ''' Holds the last view passed to ApplyView; it is assigned only after the controls for that
    ''' view have been set.
    ''' </summary>
    Private _currentView As View
    ''' <summary>
    ''' When True, an empty or missing mirror list makes ShowAnalyseResults call FinishAnalyse
    ''' instead of logging and closing without a result.
    ''' </summary>
    Private _finishOnEmptyResult As Boolean

    ''' <summary>
    ''' The mirror URL travels in Tag, so OnSiteButtonClick can tell which mirror was chosen; every
    ''' button is created at the same size and added to pnlWebSite.
    ''' </summary>
    Private Sub AddSiteButton(ByVal text As String, ByVal mirrorUrl As Object)
        Dim siteButton As New tbButton()
        With siteButton
            .Tag = mirrorUrl
            .BackColor = Color.Transparent
            .BindingForm = Nothing
            ' A fresh GUID gives each runtime-created button a distinct name inside the panel.
            .Name = Guid.NewGuid().ToString("")
            .Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
            .Selectable = True
            .Size = New System.Drawing.Size(177, 23)
            .tbAdriftIconWhenHover = False
            .tbShowDropDownButton = False
            .tbShowDropDownMenu = False
            .tbBadgeNumber = 0
            .Location = New Point(0, 0)
            .tbIconHoldPlace = True
            .tbIconImage = Nothing
            .tbIconImageAlign = ContentAlignment.MiddleLeft
            .tbIconMore = False
            .tbIconMouseDown = Nothing
            .tbIconMouseHover = Nothing
            .tbIconMouseLeave = Nothing
            .tbIconPlaceText = 5
            .tbBackgroundImage = My.Resources.btn_site_4
            .tbBackgroundImageState = ImageState.FourState
            .tbShadow = False
            .tbShadowColor = Color.FromArgb(22, 74, 160)
            .tbShadowOffset = New Point(1, 1)
            .tbShowToolTip = False
            .tbSplit = ""
            .Text = text
            .tbTextAlign = ContentAlignment.MiddleCenter
            .tbTextColor = Color.Black
            .tbToolTip = ""
            .tbToolTipColor = Color.FromArgb(122, 117, 117)
            .tbToolTipFont = New Font("微软雅黑", 9.0F)
        End With

        ' On a newly created button there is nothing to remove, so the pair leaves exactly one
        ' OnSiteButtonClick subscription.
        RemoveHandler siteButton.Click, AddressOf OnSiteButtonClick
        AddHandler siteButton.Click, AddressOf OnSiteButtonClick
        Me.pnlWebSite.Controls.Add(siteButton)
    End Sub

    Private Sub ApplyView(ByVal targetView As View)
        If Me.InvokeRequired Then
            ' Invoke blocks the calling thread until the UI thread has applied the view; the
            ' Return stops the body from running a second time off the UI thread.
            Me.Invoke(New ViewChangedHandler(AddressOf ApplyView), New Object() {targetView})
            Return
        End If

        Select Case targetView
            Case View.Login
                Me.pnlLogin.Visible = True
                Me.pnlMain.Visible = False
                Me.pnlCode.Visible = False
                Me.btnGoToUrl.Text = Language.GetString("")
                Me.chkAutoRemind.Visible = True
                Me.lblError.Text = ""
                Me.txtAccount.Text = ""
                Me.txtPwd.Text = ""

                ' Only the saved account name is prefilled; the password box stays cleared.
                Dim account As KeyValuePair(Of String, String) = IniSettingCommon.GetUser115Account()
                If account.Key IsNot Nothing Then
                    Me.txtAccount.Text = account.Key
                End If

                ' Any exception from setting focus is swallowed so the rest of the Login branch
                ' still runs.
                Try
                    Me.ActiveControl = Me.txtAccount
                Catch ex As Exception
                End Try

                Me.llblGo115.Visible = True
            Case View.Analyse
                Me.pnlLogin.Visible = False
                Me.pnlMain.Visible = True
                Me.pnlCode.Visible = False
                Me.btnGoToUrl.Text = Language.GetString("")
                Me.chkAutoRemind.Visible = False
                Me.llblGo115.Visible = False
            Case View.VerifyGetCode
                Me.pnlLogin.Visible = False
                Me.pnlMain.Visible = False
                Me.pnlCode.Visible = True
                Me.btnGoToUrl.Text = Language.GetString("验证")
                Me.chkAutoRemind.Visible = False
                ' The link to the 115 site is hidden whenever a caller is waiting for completion.
                Me.llblGo115.Visible = Not _hasCompleteHandler
                Me.picCheckCode.Visible = False
                Me.lblInfoCheckCode.Visible = True
                ' While the code image is still being fetched, the confirm button stays disabled;
                ' VerifyHaveCode later shows the picture and re-enables it.
                Me.btnGoToUrl.Enabled = False
                Me.Location = _dragStartPoint
                Me.ShowInTaskbar = True
            Case View.VerifyHaveCode
                Me.pnlLogin.Visible = False
                Me.pnlMain.Visible = False
                Me.pnlCode.Visible = True
                Me.btnGoToUrl.Text = Language.GetString("")
                Me.chkAutoRemind.Visible = False
                Me.llblGo115.Visible = Not _hasCompleteHandler
                Me.picCheckCode.Visible = True
                Me.lblInfoCheckCode.Visible = False
                Me.btnGoToUrl.Enabled = True
                Me.txtInput.txtFocus()
        End Select

        ' A view value that matches no Case still gets recorded here, though no controls change.
        _currentView = targetView
    End Sub

    ''' <summary>
    ''' Returns a two-element array: index 0 is the mirror dictionary (key to URL, possibly
    ''' Nothing), index 1 is the status. Returns Nothing when analysis is switched off or a stop
    ''' was requested meanwhile.
    ''' </summary>
    Private Function AnalyseDownloadUrl() As Object()
        Dim result As Dictionary(Of String, String)
        Dim status As HtmlHelper.UploadSoftStatus
        Dim isAccountFromUser As Boolean
        Dim analyseResult As Object()

        ' If an exception is caught below, these values as they stand at that moment are still
        ' returned in the array.
        status = HtmlHelper.UploadSoftStatus.None
        result = Nothing

        Try
            ' With analysis switched off, StopAnalyse runs and the caller receives Nothing.
            If Not RegularClass.GetInstance().AllowAnalyse115 Then
                StopAnalyse()
                Return Nothing
            End If

            If RegularClass.GetInstance().AllowAnalyse115Page Then
                Common.Log("")
                result = Analyse115DownloadUrlByPage(_analyseUrl)
            End If

            ' _stopRequested is checked after each slow step so a stopped or closed form ends this
            ' pass. After the page step it closes the dialog; after navigation it only stops.
            If _stopRequested Then
                CloseWithoutResult()
                Return Nothing
            End If

            ' Navigation runs only when the page step produced no mirror; isAccountFromUser starts
            ' True and the callee clears it if no stored user account exists.
            If result Is Nothing OrElse result.Count = 0 Then
                isAccountFromUser = True
                result = Analyse115DownloadUrlByNavigate(_analyseUrl, isAccountFromUser, status)
            End If

            If _stopRequested Then
                StopAnalyse()
                Return Nothing
            End If

            ' GetCurrentIPS is called only on success, and its return value is not used here.
            If result IsNot Nothing AndAlso result.Count > 0 Then
                GetCurrentIPS()
            End If
        Catch ex As Exception
            Common.LogException(ex.ToString())
        End Try

        ' Object(1) declares upper bound 1, so the array has two elements: mirrors and status.
        analyseResult = New Object(1) {}
        analyseResult(0) = result
        analyseResult(1) = status
        Return analyseResult
    End Function

    ''' <summary>
    ''' Choice order: a single mirror, then the mirror matching the user's provider, then for a
    ''' waiting caller the mirror whose main URL matches _urlLastDownload, else one button per
    ''' known mirror.
    ''' </summary>
    Private Sub ShowAnalyseResults(ByVal results As Object())
        ' A Nothing array, which is what a stop or a disabled analysis returns, leaves the form
        ' untouched.
        If results IsNot Nothing AndAlso results.Length >= 2 Then
            Dim siteUrls As Dictionary(Of String, String) = CType(results(0), Dictionary(Of String, String))
            Dim status As HtmlHelper.UploadSoftStatus = CType(results(1), HtmlHelper.UploadSoftStatus)

            Me.picSearching.Visible = False

            If siteUrls IsNot Nothing AndAlso siteUrls.Count > 0 Then
                ' The provider name is mapped to a Download115Type name so it can be looked up
                ' directly as a mirror key.
                Dim ipsType As String = GetIPSTypeFromString(GetCurrentIPS())

                ' With exactly one mirror, its URL is taken whatever its key, even when it does
                ' not match the user's provider.
                If siteUrls.Count = 1 Then
                    For Each url As String In siteUrls.Values
                        _analyseUrl = url
                        Exit For
                    Next
                    _isAnalysing = True
                    CloseWithResult()
                ElseIf ipsType <> Download115Type.Others.ToString() AndAlso siteUrls.ContainsKey(ipsType) Then
                    _analyseUrl = siteUrls(ipsType)
                    _isAnalysing = True
                    FinishAnalyse()
                ElseIf _hasCompleteHandler AndAlso Not String.IsNullOrEmpty(_urlLastDownload) Then
                    Dim mainUrl As String = ""
                    ' Tries the URL-decoded address first and falls back to the raw text if
                    ' parsing the decoded one throws.
                    Try
                        mainUrl = New UrlArgs(HttpUtility.UrlDecode(_urlLastDownload)).MainUrl
                    Catch ex As Exception
                        mainUrl = New UrlArgs(_urlLastDownload).MainUrl
                    End Try

                    For Each url As String In siteUrls.Values
                        Dim urlMain As String = New UrlArgs(url).MainUrl
                        ' The comparison ignores case, and the first matching mirror wins.
                        If String.Compare(mainUrl, urlMain, True) = 0 Then
                            _isAnalysing = True
                            _analyseUrl = url
                            Exit For
                        End If
                    Next

                    CloseWithResult()
                Else
                    ' Buttons from an earlier pass are removed first so repeated analyses do not
                    ' stack.
                    Me.pnlWebSite.Controls.Clear()

                    ' Only the five known mirror keys get a button; other keys are skipped
                    ' silently.
                    For Each key As String In siteUrls.Keys
                        If key = Download115Type.Telecom.ToString() Then
                            AddSiteButton(Language.GetString("电信"), siteUrls(key))
                        ElseIf key = Download115Type.Unicom.ToString() Then
                            AddSiteButton(Language.GetString("联通"), siteUrls(key))
                        ElseIf key = Download115Type.CNC.ToString() Then
                            AddSiteButton(Language.GetString("移动"), siteUrls(key))
                        ElseIf key = Download115Type.Backup.ToString() Then
                            AddSiteButton(Language.GetString("备用"), siteUrls(key))
                        ElseIf key = Download115Type.Homekong.ToString() Then
                            AddSiteButton(Language.GetString("华港联通"), siteUrls(key))
                        End If
                    Next

                    ' The count given to the format is the total number of keys, including any
                    ' that got no button.
                    Me.lblInfo.Text = String.Format(Language.GetString("点击下面站点进行下载"), siteUrls.Count)
                End If
            ElseIf _finishOnEmptyResult Then
                FinishAnalyse()
            Else
                Common.Log("")
                CloseWithoutResult()
            End If
        End If

        ' A waiting caller is told once, when the form closes (OnFormClosed).
    End Sub

    ''' <summary>
    ''' Setting the URL also derives _checkCode: the text before the separator when it is found past
    ''' the first character, otherwise the whole value; value must not be Nothing.
    ''' </summary>
    Private Property SourceUrl As String
        Get
            Return _sourceUrl
        End Get
        Set(ByVal value As String)
            _sourceUrl = value
            Dim index As Integer = value.IndexOf("")
            If index > 0 Then
                _checkCode = value.Substring(0, index)
            Else
                _checkCode = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Logs in with the stored account and, when login stopped for a verification code and
    ''' WaitForCheckCode returns True, submits that code; status is filled in through ByRef for the
    ''' caller.
    ''' </summary>
    Public Function Analyse115DownloadUrlByNavigate(ByVal url As String, ByRef isAccountFromUser As Boolean, ByRef status As HtmlHelper.UploadSoftStatus) As Dictionary(Of String, String)
        Dim headersFormat As String
        Dim result As New Dictionary(Of String, String)
        headersFormat = ""

        Try
            Dim account As KeyValuePair(Of String, String) = IniSettingCommon.GetUser115Account()
            ' The caller passes True; only a stored account without a name clears it.
            If String.IsNullOrEmpty(account.Key) Then
                isAccountFromUser = False
            End If

            ' result was just created empty, so the login step always runs.
            If result.Count = 0 Then
                result = LoginAndWait(account, isAccountFromUser, status, headersFormat)
            End If

            ' This test reads the _uploadStatus field, not the local status that LoginAndWait
            ' filled in.
            If result.Count = 0 AndAlso _uploadStatus = HtmlHelper.UploadSoftStatus.NeedVerifyCode AndAlso WaitForCheckCode() Then
                result = VerifyAndWait(account, isAccountFromUser, status, headersFormat)
            End If

            ' After a failed attempt that used the server-provided account and ended with status
            ' None or NeedVerifyCode, that stored account is discarded.
            If result.Count = 0 Then
                If Not isAccountFromUser Then
                    If status = HtmlHelper.UploadSoftStatus.None OrElse status = HtmlHelper.UploadSoftStatus.NeedVerifyCode Then
                        IniSettingCommon.RemoveServer115Account()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        ' Any exception is swallowed, and the dictionary is returned as it stood when the
        ' exception occurred.
        Return result
    End Function

End Class
