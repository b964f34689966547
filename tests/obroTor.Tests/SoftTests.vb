Imports System.IO
Imports System.IO.Compression
Imports Welmero.Device

''' <summary>The Soft tab, the local packages and the folder device, run through MainForm.</summary>
Public Class SoftTests
    Private Shared ReadOnly DeviceRoot As String = Path.Combine(Ui.Root, "devices")

    Shared Sub New()
        Ui.Run(Sub() Return)   ' the run's HOME first: the data folder lies under it
        Environment.SetEnvironmentVariable(MobileDeviceManager.DeviceRootVariable, DeviceRoot)
    End Sub

    ' ---- helpers ----
    Friend Shared Sub MakeIpa(file As String, id As String, name As String, version As String, Optional plistName As String = "CFBundleDisplayName", Optional account As String = Nothing)
        ' Made aside and moved in, as a copy into the folder ends.
        Dim temp As String = Path.Combine(Ui.Root, Guid.NewGuid().ToString("N") & ".zip")
        Using zip As ZipArchive = ZipFile.Open(temp, ZipArchiveMode.Create)
            Using w As New StreamWriter(zip.CreateEntry("Payload/" & name & ".app/Info.plist").Open())
                w.Write("<?xml version=""1.0"" encoding=""UTF-8""?><plist version=""1.0""><dict>" &
                        "<key>CFBundleIdentifier</key><string>" & id & "</string><key>" & plistName & "</key><string>" & name & "</string>" &
                        "<key>CFBundleShortVersionString</key><string>" & version & "</string><key>CFBundleVersion</key><string>99</string>" &
                        "<key>UIFileSharingEnabled</key><true/><key>CFBundleIconFile</key><string>Icon</string></dict></plist>")
            End Using
            If account IsNot Nothing Then
                Using w As New StreamWriter(zip.CreateEntry("iTunesMetadata.plist").Open())
                    w.Write("<?xml version=""1.0"" encoding=""UTF-8""?><plist version=""1.0""><dict><key>appleId</key><string>" & account & "</string></dict></plist>")
                End Using
            End If
            Using bmp As New Bitmap(8, 8), s As Stream = zip.CreateEntry("Payload/" & name & ".app/Icon.png").Open()
                bmp.Save(s, Imaging.ImageFormat.Png)
            End Using
        End Using
        If IO.File.Exists(file) Then IO.File.Delete(file)
        IO.File.Move(temp, file)
    End Sub

    Private Shared Function MakeDevice(udid As String, name As String, Optional product As String = "iPhone6,1") As String
        Dim dir As String = Path.Combine(DeviceRoot, udid)
        Directory.CreateDirectory(dir)
        IO.File.WriteAllText(Path.Combine(dir, iPhoneDevice.InfoFileName), "DeviceName=" & name & vbLf & "ProductType=" & product & vbLf & "ProductVersion=7.1")
        Return dir
    End Function

    ''' <summary>Packages are made here and arrive in the download folder while the program runs.</summary>
    Private Shared Function Staging() As String
        Dim dir As String = Path.Combine(Ui.Root, "staging")
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    Private Shared Sub Arrive(frm As obroTor.MainForm)
        ' The reader watches the download folder once it has loaded.
        Assert.True(Ui.WaitUntil(Function() frm._PackageReader IsNot Nothing AndAlso frm._PackageReader.IsLoadCompleted))
        For Each f As String In Directory.GetFiles(Staging())
            IO.File.Move(f, Path.Combine(DownloadFolder(), Path.GetFileName(f)))
            ' One at a time, as downloads finish.
            Threading.Thread.Sleep(500)
        Next
    End Sub

    Private Shared Function DownloadFolder() As String
        Directory.CreateDirectory(IniSettingCommon.GetDownloadSoftFolder())
        Return IniSettingCommon.GetDownloadSoftFolder()
    End Function

    Private Shared Sub CleanFolders()
        If Directory.Exists(DeviceRoot) Then Directory.Delete(DeviceRoot, True)
        For Each f As String In Directory.GetFiles(DownloadFolder())
            IO.File.Delete(f)
        Next
    End Sub



    ''' <summary>Starts the program's main window as My.Application does and opens the Soft tab.</summary>
    Private Shared Function StartForm() As obroTor.MainForm
        Dim frm = StartTests.StartMainForm()
        Ui.Run(Sub() frm.rbtnSoft.Checked = True)
        Return frm
    End Function

    Private Shared Function ButtonOf(g As obroTor.tbDataGridViewEX, name As String) As obroTor.tbDataGridViewButtonCellEX
        Return Ui.Run(Function() CType(g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colName").Value) = name).Cells("colButton"), obroTor.tbDataGridViewButtonCellEX))
    End Function

    Private Shared Sub CloseForm(frm As obroTor.MainForm)
        Ui.Run(Sub() frm.Dispose())
    End Sub

    Private Shared Function Grid(frm As obroTor.MainForm) As obroTor.tbDataGridViewEX
        Return CType(Field(Of Object)(frm, "m_sftDLGridView"), obroTor.tbDataGridViewEX)
    End Function

    Private Shared Function Names(g As DataGridView) As String
        Return Ui.Run(Function() String.Join(",", g.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells("colName").Value)).OrderBy(Function(n) n)))
    End Function

    ' ---- jobs ----
    <Fact>
    Public Sub Job1_SoftTabListsPackagesOfTheDownloadFolderAndFollowsIt()
        CleanFolders()
        MakeIpa(Path.Combine(Staging(), "Alpha.ipa"), "com.test.alpha", "Alpha", "1.0")
        MakeIpa(Path.Combine(Staging(), "Beta.IPA.ipa"), "com.test.beta", "Beta", "2.0")
        IO.File.WriteAllText(Path.Combine(Staging(), "Broken.ipa"), "not a zip")
        Dim frm = StartForm()
        Try
            Arrive(frm)
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha,Beta"))
            Assert.Equal("Software(2)", Ui.Run(Function() CType(Field(Of Object)(frm, "lblSoftNum"), Label).Text))
            Assert.Equal("2.0", Ui.Run(Function() CStr(Grid(frm).Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colName").Value) = "Beta").Cells("colVersion").Value)))
            Assert.NotNull(Ui.Run(Function() Grid(frm).Rows(0).Cells("colImage").Value))
            MakeIpa(Path.Combine(DownloadFolder(), "Gamma.ipa"), "com.test.gamma", "Gamma", "3.0")
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha,Beta,Gamma"))
            Assert.Equal("Software(3)", Ui.Run(Function() CType(Field(Of Object)(frm, "lblSoftNum"), Label).Text))
            IO.File.Delete(Path.Combine(DownloadFolder(), "Alpha.ipa"))
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Beta,Gamma"))
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Job2_SearchNarrowsTheListByNameAccountAndType()
        CleanFolders()
        MakeIpa(Path.Combine(Staging(), "Alpha.ipa"), "com.test.alpha", "Alpha Maps", "1.0", account:="ann@example.com")
        MakeIpa(Path.Combine(Staging(), "Beta.ipa"), "com.test.beta", "Beta", "2.0")
        Dim frm = StartForm()
        Try
            Arrive(frm)
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha Maps,Beta"))
            Ui.Run(Sub() frm.tbSearch.Text = "maps")
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha Maps"))
            Ui.Run(Sub() frm.tbSearch.Text = "am")   ' initials of "Alpha Maps"
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha Maps"))
            ' The type menu opens from the search box's arrow.
            Ui.Run(Sub() CType(Field(Of Object)(frm.tbSearch, "MoreButton"), Button).PerformClick())
            Assert.True(Ui.Run(Function() frm.munSearch.Visible))
            Ui.Run(Sub() frm.munSearch.Close())
            Ui.Run(Sub() frm.tbSearch.Text = "ann@")
            Ui.Run(Sub() frm.menuItemAccount.PerformClick())
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha Maps"))
            Ui.Run(Sub() frm.tbSearch.Text = "ipa")
            Ui.Run(Sub() frm.menuItemType.PerformClick())
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha Maps,Beta"))
            Ui.Run(Sub() frm.menuItemSoftName.PerformClick())
            Assert.Equal("", Names(Grid(frm)))
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Job3_SelectAllInvertAndDeleteWithTheFile()
        CleanFolders()
        MakeIpa(Path.Combine(Staging(), "Alpha.ipa"), "com.test.alpha", "Alpha", "1.0")
        MakeIpa(Path.Combine(Staging(), "Beta.ipa"), "com.test.beta", "Beta", "2.0")
        Dim frm = StartForm()
        Try
            Arrive(frm)
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha,Beta"))
            Dim menu As Func(Of String, ToolStripItem) = Function(text) Grid(frm).ContextMenuStrip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = text)
            Ui.Run(Sub() menu("Select all").PerformClick())
            Assert.Equal(2, Ui.Run(Function() Grid(frm).SelectedRows.Count))
            Ui.Run(Sub() menu("Invert selection").PerformClick())
            Assert.Equal(0, Ui.Run(Function() Grid(frm).SelectedRows.Count))
            Ui.Run(Sub() Grid(frm).Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colName").Value) = "Alpha").Selected = True)
            ' Answer the question: OK, and delete the file too.
            Dim t As New Timer() With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is obroTor.MessageForm Then
                                           t.Stop()
                                           CType(f, obroTor.MessageForm).MessageInfoResult = MessageInfoResult.OK
                                           CType(f, obroTor.MessageForm).IsDeleteFile = True
                                           f.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
            Ui.Run(Sub()
                       t.Start()
                       menu("Delete").PerformClick()
                   End Sub)
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Beta"))
            Assert.False(IO.File.Exists(Path.Combine(DownloadFolder(), "Alpha.ipa")))
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Job4_ConnectChooseAndDisconnectUpdateTheDeviceSelectors()
        CleanFolders()
        Dim frm = StartForm()
        Try
            Arrive(frm)
            Dim btn = frm.btnSelectDeviceDownload
            Dim menu = frm.menuSyncToDevice
            Dim one As String = MakeDevice("udid-4a", "Phone One")
            Assert.True(Ui.WaitUntil(Function() Field(Of Object)(frm, "m_downloadDevice") IsNot Nothing))
            Assert.StartsWith("P", Ui.Run(Function() btn.Text))
            Dim two As String = MakeDevice("udid-4b", "Phone Two")
            Assert.True(Ui.WaitUntil(Function() frm._dicInstallHelper.Count = 2))
            ' The status bar's device button: choose the device for downloads and installs.
            Ui.Run(Sub() Click(btn))
            Assert.Equal("Phone One|Phone Two", Ui.Run(Function() String.Join("|", From i As ToolStripItem In menu.Items Select i.Text)))
            Ui.Run(Sub() menu.Items(1).PerformClick())
            Assert.Equal("udid-4b", CType(Field(Of Object)(frm, "m_downloadDevice"), iPhoneDevice).Identifier)
            Assert.Same(frm._dicInstallHelper("udid-4b"), Field(Of Object)(Grid(frm), "_installHelper"))
            ' The soft list's device button lists this PC and both devices.
            Ui.Run(Sub() Click(frm.btnSelectDevice))
            Assert.Equal(4, Ui.Run(Function() menu.Items.Count))
            Ui.Run(Sub() menu.Close())
            Directory.Delete(two, True)
            Assert.True(Ui.WaitUntil(Function() Field(Of Object)(frm, "m_downloadDevice") Is Nothing AndAlso frm._deviceManager.ConnectedDevices.Count = 1))
            Assert.Equal("", Ui.Run(Function() btn.Text))
            Directory.Delete(one, True)
            Assert.True(Ui.WaitUntil(Function() frm._deviceManager.ConnectedDevices.Count = 0 AndAlso frm._dicInstallHelper.Count = 0))
            Ui.Run(Sub() Click(btn))
            Assert.Equal(1, Ui.Run(Function() menu.Items.Count))   ' "no device"
            Ui.Run(Sub() menu.Close())
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Job5_ChoosingADeviceLoadsItsInstalledApps()
        CleanFolders()
        MakeIpa(Path.Combine(Staging(), "Alpha.ipa"), "com.test.alpha", "Alpha", "1.0")
        MakeIpa(Path.Combine(Staging(), "Beta.ipa"), "com.test.beta", "Beta", "2.0")
        Dim frm = StartForm()
        Try
            Arrive(frm)
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha,Beta"), "packages listed")
            Dim dir As String = MakeDevice("udid-5", "Phone Five")
            ' Alpha 1.0 is on the device already.
            ZipFile.ExtractToDirectory(Path.Combine(DownloadFolder(), "Alpha.ipa"), Path.Combine(dir, "tmp"))
            Directory.CreateDirectory(Path.Combine(dir, "Applications"))
            Directory.Move(Path.Combine(dir, "tmp", "Payload", "Alpha.app"), Path.Combine(dir, "Applications", "com.test.alpha"))
            Assert.True(Ui.WaitUntil(Function() frm._deviceManager.ConnectedDevices.Count = 1), "device connected")
            Dim menu = CType(Field(Of Object)(frm, "menuSyncToDevice"), ContextMenuStrip)
            Dim install = CType(Field(Of Object)(frm, "btnInstall"), Control)
            Dim before As String = Ui.Run(Function() install.Location.ToString() & install.Text)
            Ui.Run(Sub() Click(Field(Of Object)(frm, "btnSelectDevice")))
            Ui.Run(Sub() menu.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "Phone Five").PerformClick())
            Dim pnl = CType(Field(Of Object)(frm, "pnlSoft"), Control)
            Assert.True(Ui.WaitUntil(Function() pnl.Controls.ContainsKey("udid-5") AndAlso pnl.Controls("udid-5").Visible AndAlso CType(pnl.Controls("udid-5"), DataGridView).Rows.Count = 2), "device list shown")
            Dim devGrid = CType(pnl.Controls("udid-5"), obroTor.tbDataGridViewEX)
            Assert.Equal(obroTor.ButtonState.InstallSucceed, ButtonOf(devGrid, "Alpha").tbButtonState)
            Assert.Equal(obroTor.ButtonState.Install, ButtonOf(devGrid, "Beta").tbButtonState)
            Assert.Contains("1", Ui.Run(Function() CType(Field(Of Object)(frm, "lblSoftNum"), Label).Text))
            Assert.Equal(before, Ui.Run(Function() install.Location.ToString() & install.Text))   ' the Install button stays as designed
            Ui.Run(Sub() Click(Field(Of Object)(frm, "btnSelectDevice")))
            Ui.Run(Sub() menu.Items(0).PerformClick())   ' this PC
            Assert.True(Ui.Run(Function() Grid(frm).Visible AndAlso Not devGrid.Visible))
            Assert.Equal("Software(2)", Ui.Run(Function() CType(Field(Of Object)(frm, "lblSoftNum"), Label).Text))
            ' Back to the device (already loaded), then it goes: its list goes too.
            Ui.Run(Sub() Click(Field(Of Object)(frm, "btnSelectDevice")))
            Ui.Run(Sub() menu.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "Phone Five").PerformClick())
            Assert.True(Ui.Run(Function() devGrid.Visible AndAlso Not Grid(frm).Visible))
            Directory.Delete(dir, True)
            Assert.True(Ui.WaitUntil(Function() Not pnl.Controls.ContainsKey("udid-5") AndAlso Grid(frm).Visible), "device list gone")
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Job6_InstallPutsThePackageOnTheDeviceWithProgress()
        CleanFolders()
        MakeIpa(Path.Combine(Staging(), "Alpha.ipa"), "com.test.alpha", "Alpha", "1.0")
        Dim dir As String = MakeDevice("udid-6", "Phone Six")
        Dim frm = StartForm()
        Try
            Arrive(frm)
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha" AndAlso frm._dicInstallHelper.Count = 1))
            Dim states As New List(Of Integer)
            AddHandler frm._dicInstallHelper("udid-6").InstallStateChanged, Sub(s, e)
                                                                                    SyncLock states
                                                                                        states.Add(CType(e, Welmero.Components.InstallStateChangedEventArgs).State)
                                                                                    End SyncLock
                                                                                End Sub
            Dim g = Grid(frm)
            Ui.Run(Sub() Raise(g, "OnCellContentClick", New DataGridViewCellEventArgs(g.Columns("colButton").Index, 0)))
            Assert.True(Ui.WaitUntil(Function() ButtonOf(g, "Alpha").tbButtonState = obroTor.ButtonState.InstallSucceed))
            Assert.True(IO.File.Exists(Path.Combine(dir, "Applications", "com.test.alpha", "Info.plist")))
            Assert.True(Directory.Exists(Path.Combine(dir, "Applications", "com.test.alpha", "Documents")))
            Assert.Contains(3, states)   ' Transfering, with its percentage in the row
            Assert.Equal(5, states.Last())
            ' The Install button: a package picked in the file dialog goes the same way.
            Dim picked As String = Path.Combine(Ui.Root, "Delta.ipa")
            MakeIpa(picked, "com.test.delta", "Delta", "4.0")
            Ui.Run(Sub()
                       AnswerFileDialog(picked)
                       Click(Field(Of Object)(frm, "btnInstall"))
                   End Sub)
            Assert.True(Ui.WaitUntil(Function() g.FindRow(picked) IsNot Nothing AndAlso ButtonOf(g, "Delta").tbButtonState = obroTor.ButtonState.InstallSucceed))
            Assert.True(IO.File.Exists(Path.Combine(dir, "Applications", "com.test.delta", "Info.plist")))
            Assert.Empty(Database.Get_InstallTask_PhoneIdentifier_ByFilePath(Path.Combine(DownloadFolder(), "Alpha.ipa")))
            Assert.Contains(SoftInstallDB.GetInstance().GetAllSoftInfo(), Function(r) CStr(CType(r, DataRow)("Identifier")) = "com.test.alpha" AndAlso CStr(CType(r, DataRow)("PhoneIdentifier")) = "udid-6")
            ' A package whose file is gone shows its message.
            Dim gone As FileSharingPackageInfo = PackageInfoReader.GetPackageInfo(Path.Combine(DownloadFolder(), "Alpha.ipa"))
            gone.PackagePath = Path.Combine(DownloadFolder(), "Gone.ipa")
            Ui.Run(Sub() g.StartToInstallApp(New List(Of FileSharingPackageInfo) From {gone}))
            Assert.True(Ui.WaitUntil(Function() CStr(g.FindRow(gone.PackagePath).Cells("colState").Value) = New LanguageInterface().FileNotExistMsgStr))
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Job7_DeviceHelperChecksAnswerFromTheDevice()
        CleanFolders()
        Dim dir As String = MakeDevice("udid-7", "Pod", "iPod4,1")
        Dim ipa As String = Path.Combine(Ui.Root, "seven.ipa")
        MakeIpa(ipa, "com.test.seven", "Seven", "1.0")
        Dim dev As New iPhoneDevice(dir)
        Assert.Equal("iPod touch (4th Generation)", obroTor.iPhoneDeviceHelper.GetDeviceProduct(dev))
        Assert.False(obroTor.iPhoneDeviceHelper.CheckSoftInstalledByPNGData(dev, "com.test.seven"))
        dev.InstallApplication(ipa)
        Assert.True(obroTor.iPhoneDeviceHelper.CheckSoftInstalledByPNGData(dev, "com.test.seven"))
        dev.UninstallApplication("com.test.seven")
        Assert.False(obroTor.iPhoneDeviceHelper.CheckSoftInstalledByPNGData(dev, "com.test.seven"))
        ' AppSync counts on a jailbroken device whose package block has its status and what it depends on.
        dev.Jailbreaked = True
        Dim deb As String = Path.Combine(dir, "Media", "var", "root", "com.sampledev.appsync_2.1_iphoneos-arm.deb")
        Directory.CreateDirectory(Path.GetDirectoryName(deb))
        IO.File.WriteAllText(deb, "Depends: mobilesubstrate" & vbLf & "Status: class" & vbLf)
        Assert.True(obroTor.iPhoneDeviceHelper.CheckAppSyncInstall(dev))
    End Sub

    <Fact>
    Public Sub Job8_PackagesInTheFolderBeforeTheStartAreListed()
        CleanFolders()
        MakeIpa(Path.Combine(DownloadFolder(), "Alpha.ipa"), "com.test.alpha", "Alpha", "1.0")
        IO.File.WriteAllText(Path.Combine(DownloadFolder(), "Notes.txt"), "not a package")
        Dim frm = StartForm()
        Try
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha"))
            ' The finished load counts as loaded, so a plain Load doesn't read the folder again.
            Assert.True(Ui.WaitUntil(Function() frm._PackageReader.IsLoaded))
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub Job9_RenamingAPackageReplacesItsRow()
        CleanFolders()
        MakeIpa(Path.Combine(Staging(), "Alpha.ipa"), "com.test.alpha", "Alpha", "1.0")
        Dim frm = StartForm()
        Try
            Arrive(frm)
            Assert.True(Ui.WaitUntil(Function() Names(Grid(frm)) = "Alpha"))
            Dim renamed As String = Path.Combine(DownloadFolder(), "Renamed.ipa")
            ' Renamed as a user does (rename(2)); Mono's File.Move links the new name before it unlinks the old.
            Process.Start("mv", Path.Combine(DownloadFolder(), "Alpha.ipa") & " " & renamed).WaitForExit()
            Assert.True(Ui.WaitUntil(Function() Grid(frm).FindRow(renamed) IsNot Nothing AndAlso Names(Grid(frm)) = "Alpha"))
        Finally
            CloseForm(frm)
        End Try
    End Sub

    ' ---- rules ----
    <Fact>
    Public Sub PackageReader_ReadsPlistFieldsAndSkipsCorruptFiles()
        Dim ipa As String = Path.Combine(Ui.Root, "fields.ipa")
        MakeIpa(ipa, "com.test.fields", "Fields", "4.5", "CFBundleName")
        Dim info = PackageInfoReader.GetPackageInfo(ipa)
        Assert.Equal("com.test.fields", info.Identifier)
        Assert.Equal("Fields", info.Name)          ' CFBundleName when there is no display name
        Assert.Equal("4.5", info.Version)          ' the short version before CFBundleVersion
        Assert.True(info.UIFileSharingEnabled)
        Assert.NotNull(info.AppIcon)
        Assert.Equal(ipa, info.PackagePath)
        IO.File.WriteAllText(ipa, "PK broken")
        Assert.Null(PackageInfoReader.GetPackageInfo(ipa))
        Assert.Null(PackageInfoReader.GetPackageInfo(Path.Combine(Ui.Root, "none.ipa")))
    End Sub

    <Fact>
    Public Sub CheckPackageIsInstalled_NeedsIdentifierAndExactVersion()
        Dim installed As New Dictionary(Of String, FileSharingPackageInfo) From {{"com.a", New FileSharingPackageInfo With {.Identifier = "com.a", .Version = "1.0"}}}
        Assert.True(obroTor.iPhoneDeviceHelper.CheckPackageIsInstalled(New PackageInfo With {.Identifier = "com.a", .Version = "1.0"}, installed))
        Assert.False(obroTor.iPhoneDeviceHelper.CheckPackageIsInstalled(New PackageInfo With {.Identifier = "com.a", .Version = "1.1"}, installed))
        Assert.False(obroTor.iPhoneDeviceHelper.CheckPackageIsInstalled(New PackageInfo With {.Identifier = "com.b", .Version = "1.0"}, installed))
    End Sub
End Class
