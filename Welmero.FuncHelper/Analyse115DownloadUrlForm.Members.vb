Imports System.ComponentModel
Imports System.Text
Imports System.Web
Imports Welmero.Components
Imports Welmero.CoreFoundation

Partial Public Class Analyse115DownloadUrlForm
    Inherits tbBaseGuiForm

    ''' <summary>A task's share link; the form starts analysing it at once (obroTor's new-task path).</summary>
    Public Sub New(ByVal source As NetDiskSource, ByVal item As MultiThreadDownloadItem, ByVal language As LanguageInterface, ByVal owner As Form)
        _downloadItem = item
        Init(source, item.ItemInfo.Url, language, owner, String.Empty, String.Empty)
    End Sub

    ''' <summary>A share link; urlLastDownload is the address of the last download, whose mirror a waiting caller takes again.</summary>
    Public Sub New(ByVal source As NetDiskSource, ByVal downloadUrl As String, ByVal language As LanguageInterface, ByVal owner As Form, ByVal pageHtml As String, ByVal urlLastDownload As String)
        Init(source, downloadUrl, language, owner, pageHtml, urlLastDownload)
    End Sub

    Private Sub Init(ByVal source As NetDiskSource, ByVal downloadUrl As String, ByVal language As LanguageInterface, ByVal owner As Form, ByVal pageHtml As String, ByVal urlLastDownload As String)
        InitializeComponent()
        Me.Language = language
        Me.Owner = owner
        _netDiskSource = source
        _pageHtml = pageHtml
        _urlLastDownload = urlLastDownload
        _analyseResults = New Dictionary(Of String, String)
        _uploadStatus = -1
        _verifySign = String.Empty
        AddHandler wbNavigate.Navigated, AddressOf OnBrowserNavigated
        AddHandler wbNavigate.DocumentCompleted, AddressOf OnDocumentCompleted
        AddHandler wbDbank.DocumentCompleted, AddressOf OnDbankDocumentCompleted
        ApplyView(View.Analyse)
        Me.Url = downloadUrl
        StartAnalyse(downloadUrl)
    End Sub

    ''' <summary>The share link being analysed.</summary>
    Public Property Url As String

    ''' <summary>The caller's task, handed back with the completion callback.</summary>
    Public ReadOnly Property DownloadItem As MultiThreadDownloadItem
        Get
            Return _downloadItem
        End Get
    End Property

    ''' <summary>The resolved mirror address (the share link while none is chosen).</summary>
    Public ReadOnly Property DownloadUrl As String
        Get
            Return _analyseUrl
        End Get
    End Property

    ''' <summary>True when a mirror address was chosen for the share link.</summary>
    Public Function CompleteAsyncAnalyseUrl() As Boolean
        Return _isAnalysing AndAlso Not _isCancel AndAlso Not String.Equals(_analyseUrl, Me.Url)
    End Function

    ''' <summary>A waiting caller: told once, when the form closes, through handler(Me, task).</summary>
    Public Custom Event LoadCompleteAsyncAnalyseUrl As CompleteAsyncAnalyseUrlHandler
        AddHandler(ByVal value As CompleteAsyncAnalyseUrlHandler)
            _completeHandler = value
            _hasCompleteHandler = value IsNot Nothing
        End AddHandler
        RemoveHandler(ByVal value As CompleteAsyncAnalyseUrlHandler)
            _completeHandler = Nothing
            _hasCompleteHandler = False
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal item As MultiThreadDownloadItem)
            _completeHandler?.Invoke(sender, item)
        End RaiseEvent
    End Event

    ''' <summary>The caller lets the form go: it closes itself when the analysis ends or the user picks a mirror.</summary>
    Public Shadows Sub Close()
        If bgwLoadUrl.IsBusy OrElse pnlWebSite.Controls.Count > 0 Then Return
        MyBase.Close()
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles Me.Load
        If Not bgwLoadUrl.IsBusy Then bgwLoadUrl.RunWorkerAsync()
    End Sub

    Private Sub OnLoadUrlDoWork(sender As Object, e As DoWorkEventArgs) Handles bgwLoadUrl.DoWork
        If _netDiskSource = NetDiskSource.netDisk_Xunlei OrElse _netDiskSource = NetDiskSource.netDisk_Dbank Then
            Dim url As String = If(_netDiskSource = NetDiskSource.netDisk_Xunlei, AnalyseXunleiDownloadUrlByPage(), AnalyseDbankDownloadUrlByPage())
            Dim result As New Dictionary(Of String, String)
            If url.Length > 0 Then result.Add(Download115Type.Others.ToString(), url)
            e.Result = New Object() {result, If(url.Length > 0, HtmlHelper.UploadSoftStatus.Analysed, HtmlHelper.UploadSoftStatus.None)}
        Else
            e.Result = AnalyseDownloadUrl()
        End If
    End Sub

    Private Sub OnLoadUrlCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwLoadUrl.RunWorkerCompleted
        If e.Error IsNot Nothing OrElse e.Result Is Nothing Then
            CloseWithoutResult()
        Else
            ShowAnalyseResults(CType(e.Result, Object()))
        End If
    End Sub

    Private Sub OnFormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        bIsClosed = True
        _stopRequested = True
        If _hasCompleteHandler AndAlso Not _completeNotified Then
            _completeNotified = True
            RaiseEvent LoadCompleteAsyncAnalyseUrl(Me, Me.DownloadItem)
        End If
    End Sub

    Private Sub OnCancelClick(sender As Object, e As EventArgs) Handles btnCancel.Click
        CancelAnalyse()
    End Sub

    ''' <summary>In the VerifyHaveCode view the button is Verify: it ends WaitForCheckCode, so that VerifyAndWait posts the typed code.</summary>
    Private Sub OnGoToUrlClick(sender As Object, e As EventArgs) Handles btnGoToUrl.Click
        If _currentView = View.VerifyHaveCode Then _codeEntered = True
    End Sub

    ''' <summary>Analysis switched off or aborted: every wait loop leaves, nothing is chosen.</summary>
    Private Sub StopAnalyse()
        _stopRequested = True
        _isAnalysing = False
    End Sub

    Private Sub CloseWithoutResult()
        _isAnalysing = False
        CloseWithResult()
    End Sub

    Private Sub CloseWithResult()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf CloseWithResult))
            Return
        End If
        If Not Me.IsDisposed Then MyBase.Close()
    End Sub

    ''' <summary>A mirror was chosen for the user (provider's mirror or a button).</summary>
    Private Sub FinishAnalyse()
        Me.pnlWebSite.Controls.Clear()
        CloseWithResult()
    End Sub

    Private Sub ResetAnalyse()
        _analyseUrl = String.Empty
        _isAnalysing = False
        _stopRequested = False
        _codeEntered = False
        CodeRefreshed = False
        _pageAnalysed = False
        _uploadStatus = -1
        _analyseResults.Clear()
        Me.pnlWebSite.Controls.Clear()
    End Sub

    ''' <summary>
    ''' Reads the share page over HTTP (a POST with a gzip reply when the rules give Page115PostData):
    ''' the page markers and RegularFor115 through ParseDownloadUrls, then one entry per mirror by
    ''' RegularFor115Mirror.
    ''' </summary>
    Private Function Analyse115DownloadUrlByPage(ByVal url As String) As Dictionary(Of String, String)
        Dim rules As RegularClass = RegularClass.GetInstance()
        Dim html As String
        If rules.Page115PostData.Length > 0 Then
            html = PostAndDecode(url, Encoding.UTF8.GetBytes(String.Format(rules.Page115PostData, HttpUtility.UrlEncode(url))))
        Else
            html = Common.GetContentStringFromUrl(url, Encoding.UTF8, 20000)
        End If
        Dim result As Dictionary(Of String, String) = ParseDownloadUrls(html, _uploadStatus)
        If result.Count > 0 AndAlso rules.RegularFor115Mirror.Length > 0 Then
            Dim mirrors As New Dictionary(Of String, String)
            For Each dr As DataRow In GetMatchStrings(html, New String() {rules.RegularFor115Mirror}, New String() {"Type", "Url"}).Rows
                If Not mirrors.ContainsKey(dr("Type").ToString()) Then mirrors.Add(dr("Type").ToString(), HttpUtility.HtmlDecode(HttpUtility.UrlDecode(dr("Url").ToString())))
            Next
            If mirrors.Count > 0 Then result = mirrors
        End If
        Return result
    End Function

    Private Sub OnSiteButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        _analyseUrl = CStr(CType(sender, Control).Tag)
        _isAnalysing = True
        FinishAnalyse()
    End Sub
End Class
