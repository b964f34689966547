Imports System.IO
Imports System.Reflection
Imports System.Net
Imports System.IO.Compression

''' <summary>
''' The main window's frame, tray icon and menus, the upgrade and core module checks, the online
''' search and the reports (issue 7), run through MainForm as the program shows it. The vendor
''' services are the web stand-in (stubs/WebServer), started on a free port of 127.0.0.1.
''' </summary>
Public Class FrameTests
    Implements IClassFixture(Of VendorFixture)

    Private ReadOnly V As VendorFixture

    Public Sub New(fixture As VendorFixture)
        V = fixture
    End Sub

    ' ---- jobs 1, 2: minimise, close to the tray (remembered), restore, exit ----

    <Fact>
    Public Sub CloseAsksThenKeepsInTrayAndRemembers_TrayRestores_ExitEnds()
        File.Delete(Folder.ConfigIniFile)
        Dim f = NewMain()
        ' Without a window manager (Xvfb) the window can't go to the taskbar: the state asked of it is checked.
        Assert.Equal(FormWindowState.Minimized, Ui.Run(Function()
                                                            Click(f.btn_minimize)
                                                            Return CType(GetType(Form).GetField("window_state", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), FormWindowState)
                                                        End Function))
        Ui.Run(Sub() Raise(f.mNotifyIcon, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)))
        Assert.True(Ui.Run(Function() f.Visible AndAlso f.WindowState = FormWindowState.Normal))

        ' The close button asks; "keep running" with "remember" hides the window.
        Ui.Run(Sub() f.BeginInvoke(New Action(Sub() Click(f.btn_close))))
        Assert.True(Ui.WaitUntil(Function() OpenForm(Of ExitForm)() IsNot Nothing))
        Ui.Run(Sub()
                   Dim ex = OpenForm(Of ExitForm)()
                   ex.rdbTray.Checked = True
                   ex.chkRemember.Checked = True
                   ex.btnOK.PerformClick()
               End Sub)
        Assert.True(Ui.WaitUntil(Function() Not f.Visible AndAlso Not f.IsDisposed))
        Assert.Equal(1, IniSetting.GetCloseAction())
        ' Kept running: the shutdown (BeforeFormClose) has not run, its timers go on.
        Assert.True(Ui.Run(Function() f.tmrSendData.Enabled))

        ' The tray's "Show main" brings it back; the next close uses the stored choice, no prompt.
        Ui.Run(Sub() f.menuItemShowMain.PerformClick())
        Assert.True(Ui.Run(Function() f.Visible))
        Ui.Run(Sub() Click(f.btn_close))
        Assert.Null(Ui.Run(Function() OpenForm(Of ExitForm)()))
        Assert.True(Ui.Run(Function() Not f.Visible AndAlso Not f.IsDisposed))

        ' The tray's Exit ends the program without the prompt, through BeforeFormClose (which removes tmp.dat).
        Dim tmp As String = Path.Combine(Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "tmp.dat")
        File.WriteAllText(tmp, "")
        Ui.Run(Sub() f.menuItemExit.PerformClick())
        Assert.True(Ui.Run(Function() f.IsDisposed))
        Assert.False(File.Exists(tmp))
    End Sub

    <Fact>
    Public Sub ClosePromptCancelKeepsTheWindowAndStoresNothing()
        File.Delete(Folder.ConfigIniFile)
        Dim f = NewMain()
        Ui.Run(Sub() f.BeginInvoke(New Action(Sub() Click(f.btn_close))))
        Assert.True(Ui.WaitUntil(Function() OpenForm(Of ExitForm)() IsNot Nothing))
        Ui.Run(Sub()
                   Dim ex = OpenForm(Of ExitForm)()
                   ex.chkRemember.Checked = True
                   ex.btnCancel.PerformClick()
               End Sub)
        Assert.True(Ui.WaitUntil(Function() OpenForm(Of ExitForm)() Is Nothing))
        Assert.True(Ui.Run(Function() f.Visible))
        Assert.Equal(-1, IniSetting.GetCloseAction())
        CloseMain(f)
    End Sub

    ' ---- jobs 3, 4, 5: the menu button, the web pages, About ----

    <Fact>
    Public Sub MenuButtonShowsMenuAndItsPagesOpenInTheBrowser()
        Dim f = NewMain()
        Ui.Run(Sub() Click(f.btnMenu))
        Assert.True(Ui.Run(Function() f.menuSet.Visible))
        Ui.Run(Sub() f.menuSet.Close())

        Environment.SetEnvironmentVariable("OBROTOR_URL_BBS", V.Base & "bbs")
        Environment.SetEnvironmentVariable("OBROTOR_URL_WEIBO", Nothing)
        V.Browsed.Clear()
        Ui.Run(Sub() f.menuItemBBS2.PerformClick())
        Assert.True(V.WaitBrowsed(V.Base & "bbs"))
        ' A blank address opens nothing and ends nothing.
        Ui.Run(Sub() f.menuItemWeibo.PerformClick())
        Threading.Thread.Sleep(500)
        Assert.Equal(1, V.Browsed.Count)
        Assert.False(Ui.Run(Function() f.IsDisposed))
        CloseMain(f)
    End Sub

    <Fact>
    Public Sub LogoShowsAboutWithNameAndVersion()
        Dim f = NewMain()
        Ui.Run(Sub() f.BeginInvoke(New Action(Sub() Click(f.btntbLiteAbout))))
        Assert.True(Ui.WaitUntil(Function() OpenForm(Of AboutForm)() IsNot Nothing))
        Ui.Run(Sub()
                   Dim a = OpenForm(Of AboutForm)()
                   Assert.Equal("obroTor", a.lblName.Text)
                   Assert.Contains(GetType(MainForm).Assembly.GetName().Version.ToString(), a.lblVersion.Text)
                   a.btnOK.PerformClick()
               End Sub)
        Assert.True(Ui.WaitUntil(Function() OpenForm(Of AboutForm)() Is Nothing))
        CloseMain(f)
    End Sub

    ' ---- job 6: upgrade check, "latest" and "new package" ----

    <Fact>
    Public Sub UpgradeCheckSaysLatest()
        Environment.SetEnvironmentVariable("OBROTOR_URL_CHECKUPGRADE", V.Base & "vendor/version?v=")
        Dim f = NewMain()

        ' Nothing newer at the service: no update dialog, the check ends.
        Ui.Run(Sub() f.menuItemUpgrade2.PerformClick())
        Assert.True(Ui.WaitUntil(Function() Not f.bgwCheckUpdate.IsBusy))
        Assert.Null(Ui.Run(Function() OpenForm(Of LiveUpdateForm)()))
        CloseMain(f)
    End Sub

    <Fact>
    Public Sub UpgradeCheckLeavesARunningDownloadToFinish()
        Environment.SetEnvironmentVariable("OBROTOR_URL_CHECKUPGRADE", V.Base & "vendor/version?v=")
        ' No finished-download window: one left open holds the test host at its end.
        IniClass.SetIniSectionKey("Setting", "Form", "0", Folder.ConfigIniFile)
        Dim f = NewMain()
        Using srv As New DownloadServer() With {.Delay = 40}
            Dim url = srv.Add("upgrade.bin", 3000000)
            Ui.Run(Sub() f.ProcessAutoInstallArgs("obrotor://download?path=" & Uri.EscapeDataString(url), False, False, True))
            Dim temp As String = Path.Combine(Folder.TempFolder, "Download")
            Assert.True(Ui.WaitUntil(Function() Directory.Exists(temp) AndAlso Directory.GetFiles(temp).Length > 0))
            Dim part As String = Directory.GetFiles(temp)(0)
            Ui.Run(Sub() f.menuItemUpgrade2.PerformClick())
            Assert.True(Ui.WaitUntil(Function() Not f.bgwCheckUpdate.IsBusy))
            ' The download goes on in its partial file and finishes.
            Assert.True(File.Exists(part))
            srv.Delay = 0
            Dim target As String = Path.Combine(IniSettingCommon.GetDownloadSoftFolder(), "upgrade.bin")
            Assert.True(Ui.WaitUntil(Function() File.Exists(target)))
            Assert.Equal(srv.Files("upgrade.bin"), File.ReadAllBytes(target))
        End Using
        CloseMain(f)
    End Sub

    ' ---- job 7: core module update after the start ----

    <Fact>
    Public Sub CoreModuleNewerAtTheServiceBecomesCoreModuleAtTheNextStart()
        Environment.SetEnvironmentVariable("OBROTOR_URL_COREVERSION", V.Base & "vendor/core?v=")
        Dim coreModule As String = Path.Combine(Folder.AppFolder, "CoreModule.r3")
        Dim saved As String = coreModule & ".testsave"
        If File.Exists(coreModule) Then File.Copy(coreModule, saved, True)
        Try
            ' The program's module is older (0.5) than the one the service holds (1.2.3.4).
            V.MakeAssembly(coreModule, "0.5.0.0")
            V.MakeAssembly(Path.Combine(V.Folder, "vendor", "core", "Core.zip"), "1.2.3.4")
            ResetCoreHelper()
            Dim f = NewMain()
            Dim core As String = Path.Combine(Folder.ObroTorFolder, "Core.zip")
            Assert.True(Ui.WaitUntil(Function() Not f.bgwAnalyseAppSite.IsBusy AndAlso File.Exists(core)))
            CloseMain(f)
            ResetCoreHelper()
            CoreDownloadHelper.Instance()
            Assert.Equal("1.2.3.4", FileVersionInfo.GetVersionInfo(coreModule).FileVersion)
        Finally
            If File.Exists(saved) Then File.Copy(saved, coreModule, True) : File.Delete(saved) Else File.Delete(coreModule)
            ResetCoreHelper()
        End Try
    End Sub

    ' ---- job 8: online search ----

    <Fact>
    Public Sub SearchOpensTheSearchPageForTheTypedTextOnly()
        Dim f = NewMain()
        V.Browsed.Clear()
        Ui.Run(Sub()
                   f.txtSearchOut.Text = "  "
                   Raise(f.txtSearchOut, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                   f.txtSearchOut.Text = " angry birds "
                   Raise(f.txtSearchOut, "OnKeyDown", New KeyEventArgs(Keys.Enter))
               End Sub)
        Assert.True(V.WaitBrowsed("http://pages.appsearch.example/pages/0/index?q=angry+birds"))
        Ui.Run(Sub()
                   f.txtSearchOut.Text = "maps"
                   Click(f.btnSearchOut)
                   f.tbSearchOut.Text = "notes"
                   Raise(f.tbSearchOut, "OnKeyDown", New KeyEventArgs(Keys.Enter))
               End Sub)
        Assert.True(V.WaitBrowsed("http://pages.appsearch.example/pages/0/index?q=notes"))
        Assert.Equal(3, V.Browsed.Count)
        CloseMain(f)
    End Sub

    ' ---- job 9: reports ----

    <Fact>
    Public Sub InstallsAreReportedAndMarkedSentOnlyWhenTheServiceAccepted()
        Dim db = SoftInstallDB.GetInstance()
        Dim id As String = "com.example." & Guid.NewGuid().ToString("N")
        db.AddSoftInfo(New PackageInfo With {.Identifier = id, .Name = "Example", .Version = "1.0"}, "device1")
        ' The send timer runs from the start (the device manager's connect).
        ' Refused (the service has no such page): the install stays unsent.
        Environment.SetEnvironmentVariable("OBROTOR_URL_REPORTSOFTINSTALL", V.Base & "vendor/none")
        Dim f = NewMain()
        Assert.True(Ui.Run(Function() f.tmrSendData.Enabled))
        Threading.Thread.Sleep(2500)
        Assert.True(Ui.WaitUntil(Function() Not f.bgwSendData.IsBusy))
        Assert.Contains(db.GetAllSoftInfo(), Function(r) CType(r, DataRow)("Identifier").ToString() = id)

        Environment.SetEnvironmentVariable("OBROTOR_URL_REPORTSOFTINSTALL", V.Base & "vendor/report/softinstall")
        Dim log As String = Path.Combine(V.Folder, "vendor", "reports", "softinstall.log")
        Assert.True(Ui.WaitUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains(id)))
        Assert.True(Ui.WaitUntil(Function() Not db.GetAllSoftInfo().Any(Function(r) CType(r, DataRow)("Identifier").ToString() = id)))
        CloseMain(f)
    End Sub

    <Fact>
    Public Sub PackageFromAPageIsReportedUnderItsDownloadAddress()
        Environment.SetEnvironmentVariable("OBROTOR_URL_REPORTSOFTDOWNLOADURL", V.Base & "vendor/report/softdownload")
        Directory.CreateDirectory(Path.Combine(V.Folder, "115"))
        SoftTests.MakeIpa(Path.Combine(V.Folder, "115", "page.ipa"), "com.example.page", "Page", "1.0")
        Dim url As String = V.Base & "115/m/Telecom/page.ipa"
        IniClass.SetIniSectionKey("Setting", "Form", "0", Folder.ConfigIniFile)
        Dim f = NewMain()
        ' Its source is a web page, no net disk: the address it was downloaded from is reported.
        Ui.Run(Sub() CheckDownloadClass.NewTask(True, f._DownManage, CheckDownloadClass.ObroTorGetNewDownloadInfo(url, "", "http://pages.example/page")))
        Dim log As String = Path.Combine(V.Folder, "vendor", "reports", "softdownload.log")
        Assert.True(Ui.WaitUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains("com.example.page")))
        Assert.Contains(url, File.ReadAllText(log))
        CloseMain(f)
    End Sub

    ' ---- jobs 11, 10: the start's package-installer step; recommend and jailbreak pages ----

    <Fact>
    Public Sub PackageInstallerStepWithoutSandBoxAndTheRecommendAndJailbreakTabs()
        ' The Package Installer step of OnShown runs with the setting on and no SandBox.dll.
        IniClass.SetIniSectionKey("Setting", "OpenPkgInstaller", "1", Folder.ConfigIniFile)
        Assert.False(File.Exists(Path.Combine(Folder.AppFolder, "SandBox.dll")))
        Dim f As MainForm
        Try
            f = NewMain()
            Assert.True(Ui.WaitUntil(Function() Field(Of Boolean)(f, "InitFinished")))
        Finally
            IniClass.SetIniSectionKey("Setting", "OpenPkgInstaller", "0", Folder.ConfigIniFile)
        End Try
        Ui.Run(Sub() f.rbtnRecommend.Checked = True)
        Assert.True(Ui.Run(Function() Field(Of Boolean)(f, "m_isLoadFeature")))
        Assert.Equal("Feature", Ui.Run(Function() Field(Of Object)(f, "m_state").ToString()))
        Ui.Run(Sub() f.rbtnJailbreak.Checked = True)
        Assert.True(Ui.Run(Function() Field(Of Boolean)(f, "m_isLoadJailbreak")))
        Assert.False(Ui.Run(Function() f.IsDisposed))
        CloseMain(f)
    End Sub

    ' ---- helpers ----

    Private Shared Function NewMain() As MainForm
        Return Ui.Run(Function()
                          Dim f As New MainForm()
                          f.Show()
                          Return f
                      End Function)
    End Function

    Private Shared Sub CloseMain(f As MainForm)
        Ui.Run(Sub()
                   If Not f.IsDisposed Then f.menuItemExit.PerformClick()
               End Sub)
    End Sub

    Private Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function




    ''' <summary>The next CoreDownloadHelper.Instance() is built anew, as at the next start.</summary>
    Private Shared Sub ResetCoreHelper()
        GetType(CoreDownloadHelper).GetField("ThisInstance", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub
End Class

''' <summary>Starts the web stand-in on a free port and a fake default browser recording what it is asked to open.</summary>
Public Class VendorFixture
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Ui.Root, "vendor-stand-in")
    Public ReadOnly Base As String
    Private ReadOnly BrowserLog As String = Path.Combine(Ui.Root, "browser.log")
    Private ReadOnly Server As Process

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "vendor", "update"))
        Directory.CreateDirectory(Path.Combine(Folder, "vendor", "core"))
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Base = "http://127.0.0.1:" & CType(l.LocalEndpoint, IPEndPoint).Port & "/"
        l.Stop()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "obroTor.slnx"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        Dim exe As String = Path.Combine(root, "stubs", "WebServer", "bin", "Debug", "net48", "WebServer.exe")
        Server = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & Folder & """ " & Base) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Server.StandardOutput.ReadLine()
        ' The default browser: xdg-open on the PATH, here one that writes down its argument.
        Dim bin As String = Path.Combine(Ui.Root, "bin")
        Directory.CreateDirectory(bin)
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> '" & BrowserLog & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(bin, "xdg-open") & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Public ReadOnly Property Browsed As New BrowsedList(Me)

    Public Class BrowsedList
        Private ReadOnly F As VendorFixture
        Public Sub New(f As VendorFixture)
            Me.F = f
        End Sub
        Public Function Lines() As String()
            Return If(File.Exists(F.BrowserLog), File.ReadAllLines(F.BrowserLog), New String() {})
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Lines().Length
            End Get
        End Property
        Public Sub Clear()
            File.Delete(F.BrowserLog)
        End Sub
    End Class

    Public Function WaitBrowsed(url As String) As Boolean
        Return Ui.WaitUntil(Function() Browsed.Lines().Contains(url), 10000)
    End Function

    ''' <summary>Builds a small assembly carrying the given file version.</summary>
    Public Sub MakeAssembly(path As String, version As String)
        Dim src As String = IO.Path.Combine(Ui.Root, "v" & version & ".cs")
        File.WriteAllText(src, "[assembly: System.Reflection.AssemblyFileVersion(""" & version & """)] public class C {}")
        Dim p = Process.Start(New ProcessStartInfo("mcs", "-target:library -out:""" & path & """ """ & src & """") With {.UseShellExecute = False})
        p.WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Server.Kill()
        Catch
        End Try
    End Sub
End Class
