Imports System.Net
Imports System.Reflection

''' <summary>
''' The 115 core module as obroTor creates it from CoreModule.r3 (CoreDownloadHelper), against the web
''' stand-in (stubs/WebServer) serving a folder; and obroTor's side (MainForm.DownloadCheckNetdisk).
''' </summary>
Public Class NetDisk115Tests
    Implements IClassFixture(Of StandIn115)
    Private Shared Server As String

    Public Sub New(standIn As StandIn115)
        Server = standIn.Url
    End Sub

    ''' <summary>The web stand-in on a free port over a folder with app.ipa, a removed name and the ISP 中国电信; stopped after the class.</summary>
    Public Class StandIn115
        Implements IDisposable
        Public ReadOnly Url As String
        Private ReadOnly _process As Process

        Public Sub New()
            Dim dir As String = IO.Path.Combine(Ui.Root, "web115")
            IO.Directory.CreateDirectory(IO.Path.Combine(dir, "115"))
            Dim data(200000) As Byte
            Call New Random(7).NextBytes(data)
            IO.File.WriteAllBytes(IO.Path.Combine(dir, "115", "app.ipa"), data)
            IO.File.WriteAllText(IO.Path.Combine(dir, "115", "removed.txt"), "old.ipa")
            IO.File.WriteAllText(IO.Path.Combine(dir, "115", "isp.txt"), "中国电信")
            Dim root As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until IO.File.Exists(IO.Path.Combine(root, "obroTor.slnx"))
                root = IO.Path.GetDirectoryName(root.TrimEnd("/"c))
            Loop
            Dim exe As String = IO.Path.Combine(root, "stubs", "WebServer", "bin", "Debug", "net48", "WebServer.exe")
            Url = Ui.Server115
            _process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & dir & """ " & Url & "/") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            _process.StandardOutput.ReadLine()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _process.Kill()
        End Sub
    End Class

    Private Shared Function Share(name As String, Optional mirrors As String = Nothing) As String
        Return Server & "/115/s/" & name & If(mirrors Is Nothing, "", "?mirrors=" & mirrors)
    End Function

    Private Shared Function Mirror(isp As String) As String
        Return Server & "/115/m/" & isp & "/app.ipa"
    End Function

    ''' <summary>The form as obroTor creates it for a link (CoreDownloadHelper, 6 arguments).</summary>
    Private Shared Function Analyse(source As NetDiskSource, url As String, Optional last As String = "") As Object
        Return Ui.Run(Function() CoreDownloadHelper.Instance().Analyse115DownloadUrlForm(source, url, New LanguageInterface(ResManager.Language, Globalization.CultureInfo.CurrentCulture), Nothing, last))
    End Function

    Private Shared Function Closed(f As Object) As Boolean
        Return Ui.WaitUntil(Function() CBool(f.IsDisposed), 40000)
    End Function

    Private Shared Function Buttons(f As Object) As Control()
        Dim panel As Control = CType(f, Form).Controls.Find("pnlWebSite", True)(0)
        Return panel.Controls.Cast(Of Control)().ToArray()
    End Function

    Private Shared Function CoreType() As Type
        Return CoreDownloadHelper.Instance().RegularClass().GetType().Assembly.GetType("Welmero.FuncHelper.Analyse115DownloadUrlForm")
    End Function

    <Fact>
    Public Sub PageWithOneMirrorClosesWithIt()
        Dim f As Object = Analyse(NetDiskSource.netDisk_115, Share("app.ipa", "Unicom"))
        Assert.True(Closed(f))
        Assert.True(CBool(f.CompleteAsyncAnalyseUrl()))
        Assert.Equal(Mirror("Unicom"), CStr(f.DownloadUrl))
    End Sub

    <Fact>
    Public Sub SeveralMirrorsTakeTheIspMirror()
        Dim f As Object = Analyse(NetDiskSource.netDisk_115, Share("app.ipa"))
        Assert.True(Closed(f))
        Assert.Equal("中国电信", IniSettingCommon.GetISP)
        Assert.Equal(Mirror("Telecom"), CStr(f.DownloadUrl))
    End Sub

    <Fact>
    Public Sub WaitingCallerTakesTheMirrorOfTheLastDownload()
        Dim main As MainForm = StartTests.StartMainForm()
        ' As DownloadCheckNetdisk does: the form is made and the caller joined in one pass of the UI thread.
        Dim f As Object = Ui.Run(Function()
                                     Dim form As Object = Analyse(NetDiskSource.netDisk_115, Share("app.ipa", "Unicom,CNC,Backup"), Mirror("CNC") & "?t=1")
                                     CoreDownloadHelper.Instance().LoadCompleteAsyncAnalyseUrlEvent(form, main, "Analyse115DownloadUrlForm_CompleteAsyncAnalyseUrlHandler")
                                     Return form
                                 End Function)
        Assert.True(Closed(f))
        Assert.Equal(Mirror("CNC"), CStr(f.DownloadUrl))
        Ui.Run(Sub() main.Dispose())
    End Sub

    <Fact>
    Public Sub NoIspMirrorShowsButtonsAndAClickFinishes()
        Dim f As Object = Analyse(NetDiskSource.netDisk_115, Share("app.ipa", "Unicom,CNC,Backup"))
        Assert.True(Ui.WaitUntil(Function() Buttons(f).Length = 3))
        Assert.False(CBool(f.IsDisposed))
        Ui.Run(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Buttons(f)(1), New Object() {EventArgs.Empty}))
        Assert.True(Closed(f))
        Assert.True(CBool(f.CompleteAsyncAnalyseUrl()))
        Assert.Equal(Mirror("CNC"), CStr(f.DownloadUrl))
    End Sub

    <Fact>
    Public Sub CancelClosesWithoutResult()
        Dim f As Object = Analyse(NetDiskSource.netDisk_115, Share("app.ipa", "Unicom,CNC"))
        Assert.True(Ui.WaitUntil(Function() Buttons(f).Length = 2))
        Ui.Run(Sub() f.CancelAnalyse())
        Assert.True(Closed(f))
        Assert.False(CBool(f.CompleteAsyncAnalyseUrl()))
    End Sub

    <Theory>
    <InlineData("old.ipa")>
    <InlineData("gone.ipa")>
    <InlineData("app.ipa?mirrors=")>
    Public Sub ExpiredMissingOrMirrorlessPageEndsWithoutResult(name As String)
        Dim f As Object = Analyse(NetDiskSource.netDisk_115, Share(name))
        Assert.True(Closed(f))
        Assert.False(CBool(f.CompleteAsyncAnalyseUrl()))
    End Sub

    <Fact>
    Public Sub LoginPathWithoutBrowserEngineEndsByItsTimeLimit()
        ' The user's account from the settings: the page gives no mirror, so the module logs in through
        ' wbNavigate; with no engine no page comes and LoginAndWait ends after its 15 s.
        IniClass.SetIniSectionKey("115", "Account", "user", Folder.ConfigIniFile)
        IniClass.SetIniSectionKey("115", "Password", "pw", Folder.ConfigIniFile)
        Try
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Dim f As Object = Analyse(NetDiskSource.netDisk_115, Share("app.ipa", ""))
            Assert.True(Closed(f))
            Assert.InRange(sw.Elapsed.TotalSeconds, 14, 40)
            Assert.False(CBool(f.CompleteAsyncAnalyseUrl()))
        Finally
            IniClass.SetIniSectionKey("115", "Account", "", Folder.ConfigIniFile)
        End Try
    End Sub

    <Fact>
    Public Sub PageAskingForACodeWaitsForItAndVerifyPostsIt()
        Ui.Run(Sub() Return)   ' the run's HOME first: the ini file lies under it
        IniClass.SetIniSectionKey("115", "Account", "user", Folder.ConfigIniFile)
        IniClass.SetIniSectionKey("115", "Password", "pw", Folder.ConfigIniFile)
        Try
            Dim f As Object = Analyse(NetDiskSource.netDisk_115, Share("app.ipa", ""))
            Dim find = Function(name As String) CType(f, Form).Controls.Find(name, True)(0)
            Assert.True(Ui.WaitUntil(Function() Ui.Field(Of String)(f, "_sourceUrl") IsNot Nothing))
            Threading.Thread.Sleep(500)
            ' No browser engine: the test hands LoginAndWait what RunAnalysis reads off a page asking for a code.
            Ui.Run(Sub()
                       CType(find("picCheckCode"), PictureBox).Image = New Bitmap(4, 4)
                       Dim args As Object() = {"<form id=""verify-form"" action=""/115/s/app.ipa?x=1&amp;sign=ab12&amp;time=9"">", HtmlHelper.UploadSoftStatus.None}
                       CoreType().GetMethod("ParseDownloadUrls", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
                       CoreType().GetField("_uploadStatus", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, args(1))
                       CoreType().GetField("_pageAnalysed", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, True)
                   End Sub)
            Assert.True(Ui.WaitUntil(Function() find("btnGoToUrl").Enabled AndAlso find("picCheckCode").Visible))
            Ui.Run(Sub()
                       find("txtInput").Text = "1234"
                       Ui.Click(find("btnGoToUrl"))
                   End Sub)
            Assert.True(Ui.WaitUntil(Function() find("pnlMain").Visible AndAlso Not find("pnlCode").Visible, 5000))
            Ui.Run(Sub() f.CancelAnalyse())
            Assert.True(Closed(f))
        Finally
            IniClass.SetIniSectionKey("115", "Account", "", Folder.ConfigIniFile)
        End Try
    End Sub

    <Fact>
    Public Sub XunleiPageGivesTheFileAddress()
        Dim f As Object = Analyse(NetDiskSource.netDisk_Xunlei, Server & "/115/easou/app.ipa")
        Assert.True(Closed(f))
        Assert.Equal(Mirror("Others"), CStr(f.DownloadUrl))
    End Sub

    <Theory>
    <InlineData("", True)>
    <InlineData("?enc=1", False)>
    Public Sub DbankDirectAddressAndEncryptedPage(query As String, resolved As Boolean)
        Dim main As MainForm = StartTests.StartMainForm()
        Dim f As Object = Analyse(NetDiskSource.netDisk_Dbank, Server & "/115/dbank/app.ipa" & query)
        Assert.True(Closed(f))
        Assert.Equal(resolved, CBool(f.CompleteAsyncAnalyseUrl()))
        If resolved Then Assert.Equal(Mirror("Others"), CStr(f.DownloadUrl))
        ' The encrypted page's decrypt helper is written in the program's temp folder; running it needs cmd.exe.
        If Not resolved Then Assert.True(IO.File.Exists(IO.Path.Combine(Folder.TempFolder, "dbankDecrypt.bat")))
        Ui.Run(Sub() main.Dispose())
    End Sub

    <Fact>
    Public Sub NewTaskWithShareLinkResolvesThroughDownloadCheckNetdisk()
        Dim item As New MultiThreadDownloadItem With {.ItemInfo = New MultiThreadDownloadItemInfo With {.Url = Share("app.ipa", "Backup"), .TaskID = 115}}
        Dim expired As New MultiThreadDownloadItem With {.ItemInfo = New MultiThreadDownloadItemInfo With {.Url = Share("old.ipa"), .TaskID = 116}}
        Dim main As MainForm = StartTests.StartMainForm()
        Dim start As MethodInfo = GetType(MainForm).GetMethod("StartNetdiskTask", BindingFlags.NonPublic Or BindingFlags.Instance)
        Assert.True(Ui.Run(Function() CBool(start.Invoke(main, New Object() {expired}))))
        Assert.True(Ui.Run(Function() CBool(start.Invoke(main, New Object() {item}))))
        Assert.True(Ui.WaitUntil(Function() item.ItemInfo.Url = Mirror("Backup"), 40000))
        Assert.Equal(Share("old.ipa"), expired.ItemInfo.Url)
        Assert.False(Ui.Run(Function() CBool(start.Invoke(main, New Object() {New MultiThreadDownloadItem With {.ItemInfo = New MultiThreadDownloadItemInfo With {.Url = Mirror("Backup")}}}))))
        Ui.Run(Sub() main.Dispose())
    End Sub

    <Fact>
    Public Sub GetMatchStringsRowsInInputOrderWithGroupColumns()
        Dim getMatch As MethodInfo = CoreType().GetMethod("GetMatchStrings")
        Dim dt As DataTable = CType(getMatch.Invoke(Nothing, New Object() {"b=2 a=1 c", New String() {"(?<k>[ab])=(?<v>\d)", "(?<k>c)"}, New String() {"k", "v"}}), DataTable)
        Assert.Equal(3, dt.Rows.Count)
        Assert.Equal({"b", "a", "c"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("k"))).ToArray())
        Assert.Equal({"2", "1", ""}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("v"))).ToArray())
        Assert.Equal("k", CStr(dt.Rows(2)("GroupName")))
        ' IgnorePatternWhitespace: an unescaped space in a rule does not match a space.
        Assert.Equal(0, CType(getMatch.Invoke(Nothing, New Object() {"a b", New String() {"a b"}, New String() {}}), DataTable).Rows.Count)
    End Sub

    <Theory>
    <InlineData("中国电信", "Telecom")>
    <InlineData("铁通", "CNC")>
    <InlineData("中国联通", "Unicom")>
    <InlineData("长城宽带", "CNC")>
    <InlineData("备用", "Backup")>
    <InlineData("港湾", "Homekong")>
    <InlineData("", "Others")>
    Public Sub GetIPSTypeFromStringMapsTheIspName(isp As String, type As String)
        Assert.Equal(type, CStr(CoreType().GetMethod("GetIPSTypeFromString").Invoke(Nothing, New Object() {isp})))
    End Sub
End Class
