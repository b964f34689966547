Imports System.IO
Imports System.Reflection
Imports Welmero.Device

''' <summary>
''' The file-sharing window (frmFile) as the File sharing tab opens it, on device folders each test makes in the
''' stand-in's layout: &lt;udid&gt;/Device.txt and Applications/&lt;bundle id&gt;/ with Info.plist, icon and Documents/.
''' </summary>
Public Class FileSharingTests
    Private Const NI As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private Shared ReadOnly DeviceRoot As String = Path.Combine(Ui.Root, "devices")

    Shared Sub New()
        Ui.Run(Sub() Return)   ' the run's HOME first: the data folder lies under it
        Environment.SetEnvironmentVariable(MobileDeviceManager.DeviceRootVariable, DeviceRoot)
    End Sub

    ''' <summary>A device with the given apps ("id|name"), by default two file-sharing apps with documents.</summary>
    Private Shared Sub MakeDevice(udid As String, apps As String())
        Dim dev = Path.Combine(DeviceRoot, udid)
        Directory.CreateDirectory(dev)
        File.WriteAllText(Path.Combine(dev, iPhoneDevice.InfoFileName), "DeviceName=" & udid & vbLf & "ProductType=iPhone6,1" & vbLf & "ProductVersion=7.1")
        For Each app In apps
            Dim p = app.Split("|"c)
            Dim dir = Path.Combine(dev, "Applications", p(0))
            Directory.CreateDirectory(Path.Combine(dir, "Documents", "sub", "deep"))
            File.WriteAllText(Path.Combine(dir, "Info.plist"), "<?xml version=""1.0"" encoding=""UTF-8""?><plist version=""1.0""><dict><key>CFBundleIdentifier</key><string>" & p(0) & "</string><key>CFBundleDisplayName</key><string>" & p(1) & "</string><key>UIFileSharingEnabled</key><true/><key>CFBundleIconFile</key><string>Icon</string></dict></plist>")
            File.WriteAllText(Path.Combine(dir, "Documents", "a.txt"), "hello " & p(1))
            File.WriteAllText(Path.Combine(dir, "Documents", "sub", "b.txt"), "bee")
            File.WriteAllText(Path.Combine(dir, "Documents", "sub", "deep", "c.txt"), "sea")
            Using bmp As New Bitmap(20, 20)
                bmp.SetPixel(1, 1, Color.Red)
                bmp.Save(Path.Combine(dir, "Documents", "pic.png"), Imaging.ImageFormat.Png)
                bmp.Save(Path.Combine(dir, "Icon.png"), Imaging.ImageFormat.Png)
            End Using
        Next
    End Sub

    Private Shared ReadOnly TwoApps As String() = {"com.test.notes|Notes", "com.test.reader|Reader"}

    ''' <summary>Clicks later, from the message loop, for a click that opens a modal dialog.</summary>
    Private Shared Sub ClickLater(w As Win, ctl As Object)
        Ui.Run(Sub() w.Frm.BeginInvoke(New Action(Sub() Click(ctl))))
    End Sub

    Private Class Win
        Implements IDisposable
        Public Main As obroTor.MainForm
        Public Frm As obroTor.frmFile
        Public Docs As String
        Public ReadOnly Property List As ListView
            Get
                Return CType(Frm.GetCurrentListView(), ListView)
            End Get
        End Property
        Public Function Names() As String
            Return Ui.Run(Function() String.Join(",", List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s, StringComparer.Ordinal)))
        End Function
        Public Sub SelectItems(ParamArray texts As String())
            Ui.Run(Sub()
                       For Each it As ListViewItem In List.Items
                           it.Selected = texts.Contains(it.Text)
                       Next
                   End Sub)
        End Sub
        Public Function Item(text As String) As ListViewItem
            Return List.Items.Cast(Of ListViewItem).First(Function(i) i.Text = text)
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            Ui.Run(Sub()
                       For Each f In Application.OpenForms.OfType(Of obroTor.MessageForm).ToList()
                           f.Close()
                       Next
                       Main.Dispose()
                   End Sub)
        End Sub
    End Class

    ''' <summary>Makes the device folders ("udid" or "udid:app;app"), starts the main window and checks the File sharing tab.</summary>
    Private Shared Function Open(ParamArray devs As String()) As Win
        If Directory.Exists(DeviceRoot) Then Directory.Delete(DeviceRoot, True)
        Directory.CreateDirectory(DeviceRoot)
        For Each d In devs
            Dim p = d.Split(":"c)
            MakeDevice(p(0), If(p.Length > 1, p(1).Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries), TwoApps))
        Next
        Dim w As New Win With {.Main = StartTests.StartMainForm()}
        Dim mgr = Field(Of MobileDeviceManager)(w.Main, "_deviceManager")
        Assert.True(Ui.WaitUntil(Function() mgr.ConnectedDevices.Count = devs.Length))
        Ui.Run(Sub() w.Main.rbtnFileSharing.Checked = True)
        If devs.Length = 0 Then Return w
        Dim udid = devs(0).Split(":"c)(0)
        w.Docs = Path.Combine(DeviceRoot, udid, "Applications", "com.test.notes", "Documents")
        Assert.True(Ui.WaitUntil(Function() w.Main.pnlFileSharing.Controls.OfType(Of obroTor.frmFile).Any(Function(f) f.Visible AndAlso f.Name = udid)))
        w.Frm = Ui.Run(Function() w.Main.pnlFileSharing.Controls.OfType(Of obroTor.frmFile).First(Function(f) f.Visible))
        If devs(0).EndsWith(":;") Then Return w
        Assert.True(Ui.WaitUntil(Function() w.Frm.tvwLeft.Nodes.Count > 0 AndAlso w.Frm.GetCurrentListView() IsNot Nothing AndAlso w.Frm.GetCurrentListView().Items.Count > 0),
                    Ui.Run(Function() String.Format("loading {0}, nodes {1}, list {2}; log: {3}", w.Frm.pnlLoading.Visible, w.Frm.tvwLeft.Nodes.Count, w.Frm.GetCurrentListView() IsNot Nothing, If(File.Exists(Path.Combine(Folder.ObroTorFolder, "obroTor.log")), File.ReadAllText(Path.Combine(Folder.ObroTorFolder, "obroTor.log")), ""))))
        Return w
    End Function

    ''' <summary>Answers the next modal MessageForm with OK.</summary>
    Private Shared Sub AnswerOk()
        Assert.True(Ui.WaitUntil(Function() Application.OpenForms.OfType(Of obroTor.MessageForm).Any(Function(f) f.Modal)))
        Ui.Run(Sub()
                   Dim m = Application.OpenForms.OfType(Of obroTor.MessageForm).First(Function(f) f.Modal)
                   m.MessageInfoResult = obroTor.MessageInfoResult.OK
                   m.Close()
               End Sub)
    End Sub

    ''' <summary>Types into the list's open label editor and presses Enter.</summary>
    Private Shared Sub Edit(w As Win, label As String)
        Ui.Run(Sub()
                   ' Mono keeps the label editor in the list's item control.
                   Dim items = GetType(ListView).GetField("item_control", NI).GetValue(w.List)
                   Dim box = CType(items.GetType().GetField("edit_text_box", NI).GetValue(items), TextBox)
                   box.Text = label
                   Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
               End Sub)
    End Sub

    ''' <summary>A key pressed on the list, before the list takes it: a menu's shortcut.</summary>
    Private Shared Sub Shortcut(w As Win, key As Keys)
        Ui.Run(Sub() w.List.PreProcessControlMessage(Message.Create(w.List.Handle, &H100, New IntPtr(key), IntPtr.Zero)))
    End Sub

    Private Shared Function DropFiles(ParamArray files As String()) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    Private Shared Function PcFolder() As String
        Dim src = Path.Combine(Ui.Root, "pc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(src)
        Return src
    End Function

    <Fact>
    Public Sub Job1_ListsTheAppsWithIconsAndSwitchesDevice()
        Using w = Open("one", "two:com.test.other|Other")
            Ui.Run(Sub()
                       Assert.Equal({"Notes", "Reader"}, w.Frm.tvwLeft.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
                       Assert.Equal("com.test.notes", w.Frm.tvwLeft.Nodes(0).ImageKey)
                       Assert.True(w.Frm.tvwLeft.ImageList.Images.ContainsKey("com.test.notes"))
                   End Sub)
            ' The device button's menu lists both devices; picking the other shows its window.
            Ui.Run(Sub() Click(w.Frm.btnFileSharing))
            Assert.Equal({"one", "two"}, Ui.Run(Function() w.Frm.menuFileSharing.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).OrderBy(Function(s) s).ToArray()))
            Ui.Run(Sub() w.Frm.menuFileSharing.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "two").PerformClick())
            Assert.True(Ui.WaitUntil(Function() w.Main.pnlFileSharing.Controls.OfType(Of obroTor.frmFile).Any(Function(f) f.Visible AndAlso f.Name = "two" AndAlso f.tvwLeft.Nodes.Count = 1)))
            Assert.False(Ui.Run(Function() w.Frm.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub Job1_NoAppPanelAndNoDeviceNote()
        Using w = Open("empty:;")
            Assert.True(Ui.WaitUntil(Function() w.Frm.pnlNoApp.Visible))
        End Using
        Using none = Open()
            Assert.True(Ui.Run(Function() none.Main.lblFileSharingNoDevice.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub Job2_BrowsesFoldersGoesUpAndRefreshes()
        Using w = Open("browse")
            Ui.Run(Sub() w.Frm.tvwLeft.SelectedNode = w.Frm.tvwLeft.Nodes(1))
            Assert.Equal("a.txt,pic.png,sub", w.Names())
            w.SelectItems("sub")
            Ui.Run(Sub() Raise(w.List, "OnDoubleClick", EventArgs.Empty))
            Assert.Equal("b.txt,deep", w.Names())
            Ui.Run(Sub() Click(w.Frm.btnGoUpControl))
            Assert.Equal("a.txt,pic.png,sub", w.Names())
            Dim reader = w.Docs.Replace("com.test.notes", "com.test.reader")
            File.WriteAllText(Path.Combine(reader, "new.txt"), "n")
            Ui.Run(Sub() Click(w.Frm.btnRefresh))
            Assert.Equal("a.txt,new.txt,pic.png,sub", w.Names())
            File.Delete(Path.Combine(reader, "new.txt"))
            Ui.Run(Sub() Click(w.Frm.tsmiRefresh))
            Assert.Equal("a.txt,pic.png,sub", w.Names())
        End Using
    End Sub

    <Fact>
    Public Sub Job3_UploadsByDialogPasteAndDrop()
        Using w = Open("upload")
            Dim src = PcFolder()
            Directory.CreateDirectory(Path.Combine(src, "folder", "inner"))
            File.WriteAllText(Path.Combine(src, "one.txt"), "1")
            File.WriteAllText(Path.Combine(src, "two.txt"), "2")
            File.WriteAllText(Path.Combine(src, "folder", "inner", "x.txt"), "x")
            ' The upload button's menu item, then the file dialog.
            AnswerFileDialog(Path.Combine(src, "one.txt"))
            ClickLater(w, w.Frm.menuUploadFiles)
            Assert.True(Ui.WaitUntil(Function() w.Names().Contains("one.txt")))
            ' Files copied on the PC, pasted with Ctrl+V.
            Ui.Run(Sub()
                       Dim files As New Specialized.StringCollection()
                       files.Add(Path.Combine(src, "two.txt"))
                       Clipboard.SetFileDropList(files)
                       Raise(w.List, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
                   End Sub)
            Assert.True(Ui.WaitUntil(Function() w.Names().Contains("two.txt")))
            ' A whole folder dropped onto the list.
            Ui.Run(Sub() Raise(w.List, "OnDragDrop", DropFiles(Path.Combine(src, "folder"))))
            Assert.True(Ui.WaitUntil(Function() w.Names().Contains("folder")))
            Assert.Equal("x", File.ReadAllText(Path.Combine(w.Docs, "folder", "inner", "x.txt")))
            Assert.Equal("2", File.ReadAllText(Path.Combine(w.Docs, "two.txt")))
            Assert.False(Ui.Run(Function() w.Frm.pnlShowProgress.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub Upload_NameClashGetsANumberAndCancelStopsMidway()
        Using w = Open("clash")
            Dim src = PcFolder()
            Dim files = {"a.txt", "f1.txt", "f2.txt"}.Select(Function(n) Path.Combine(src, n)).ToArray()
            For Each f In files
                File.WriteAllText(f, "new " & Path.GetFileName(f))
            Next
            ' Cancel on the first progress line: the file being copied lands, the rest do not.
            Ui.Run(Sub()
                       Dim cancelled = False
                       AddHandler w.Frm.lblCurrentFile.TextChanged, Sub()
                                                                        If cancelled Then Return
                                                                        cancelled = True
                                                                        Click(w.Frm.btnAbrot)
                                                                    End Sub
                       Raise(w.List, "OnDragDrop", DropFiles(files))
                   End Sub)
            Assert.True(Ui.WaitUntil(Function() w.Names().Contains("a.txt1")))
            Assert.Equal("hello Notes", File.ReadAllText(Path.Combine(w.Docs, "a.txt")))
            Assert.Equal("new a.txt", File.ReadAllText(Path.Combine(w.Docs, "a.txt1")))
            Assert.False(File.Exists(Path.Combine(w.Docs, "f1.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub Job4_ExportsToAChosenFolderAndOpensAFile()
        Using w = Open("export")
            Dim dest = PcFolder()
            w.SelectItems("a.txt", "sub")
            AnswerFileDialog(Path.Combine(dest, "chosen"))
            ClickLater(w, w.Frm.btnExport)
            Assert.True(Ui.WaitUntil(Function() File.Exists(Path.Combine(dest, "sub", "deep", "c.txt"))))
            Assert.Equal("hello Notes", File.ReadAllText(Path.Combine(dest, "a.txt")))
            ' Opening copies the file to the program's temp folder.
            w.SelectItems("a.txt")
            Ui.Run(Sub() Click(w.Frm.tsmiOpenFile))
            Dim copies = Directory.GetFiles(Folder.TempFolder, "a.txt", SearchOption.AllDirectories)
            Assert.Single(copies)
            Assert.Equal("hello Notes", File.ReadAllText(copies(0)))
        End Using
    End Sub

    <Fact>
    Public Sub Job5_DeletesRenamesAndCreatesFolders()
        Using w = Open("edit")
            ' A file and a non-empty folder, after the confirmation.
            w.SelectItems("a.txt", "sub")
            Ui.Run(Sub() w.Frm.BeginInvoke(New Action(Sub() Raise(w.List, "OnKeyDown", New KeyEventArgs(Keys.Delete)))))
            AnswerOk()
            Assert.True(Ui.WaitUntil(Function() w.Names() = "pic.png"))
            Assert.False(Directory.Exists(Path.Combine(w.Docs, "sub")))
            Assert.False(File.Exists(Path.Combine(w.Docs, "a.txt")))
            Assert.Equal(0, Ui.Run(Function() w.Frm.tvwLeft.SelectedNode.Nodes.Count))
            ' Rename in place, with F2.
            w.SelectItems("pic.png")
            Shortcut(w, Keys.F2)
            Edit(w, "photo.png")
            Assert.True(File.Exists(Path.Combine(w.Docs, "photo.png")))
            Assert.Equal("photo.png", w.Names())
            ' A new folder reaches the device and the tree.
            Ui.Run(Sub() Click(w.Frm.btnNewFolder))
            Edit(w, "Docs")
            Assert.True(Directory.Exists(Path.Combine(w.Docs, "Docs")))
            Assert.True(Ui.Run(Function() w.Frm.tvwLeft.SelectedNode.Nodes.ContainsKey("/Documents/Docs")))
        End Using
    End Sub

    <Fact>
    Public Sub NewFolder_NestedPath()
        Using w = Open("nested")
            w.SelectItems("sub")
            Ui.Run(Sub() Raise(w.List, "OnDoubleClick", EventArgs.Empty))
            Assert.Equal("b.txt,deep", w.Names())
            ' Made inside the folder shown.
            Ui.Run(Sub() Click(w.Frm.tsmiNewFolder))
            Edit(w, "inner")
            Assert.True(Directory.Exists(Path.Combine(w.Docs, "sub", "inner")))
        End Using
    End Sub

    <Fact>
    Public Sub Rename_OntoAFolderIsRefusedAndTheEditorReopens()
        Using w = Open("renameclash")
            w.SelectItems("pic.png")
            Ui.Run(Sub() Click(w.Frm.tsmiRename))
            Edit(w, "sub")
            Assert.True(File.Exists(Path.Combine(w.Docs, "pic.png")))
            Assert.True(Ui.Run(Function() Application.OpenForms.OfType(Of obroTor.MessageForm).Any()))
            Edit(w, "photo.png")
            Assert.True(File.Exists(Path.Combine(w.Docs, "photo.png")))
        End Using
    End Sub

    <Fact>
    Public Sub Rename_OfAProtectedFolderIsRefused()
        Using w = Open("protected")
            Directory.CreateDirectory(Path.Combine(w.Docs, "Library", "WebClips"))
            Ui.Run(Sub() Click(w.Frm.btnRefresh))
            w.SelectItems("Library")
            Ui.Run(Sub() Raise(w.List, "OnDoubleClick", EventArgs.Empty))
            w.SelectItems("WebClips")
            Shortcut(w, Keys.F2)
            Ui.Run(Sub() w.Frm.BeginInvoke(New Action(Sub() Edit(w, "Clips"))))
            AnswerOk()
            Assert.True(Directory.Exists(Path.Combine(w.Docs, "Library", "WebClips")))
        End Using
    End Sub

    <Fact>
    Public Sub Menu_OpensOnTheListWithPasteForFilesOnTheClipboard()
        Using w = Open("menu")
            Ui.Run(Sub()
                       Dim files As New Specialized.StringCollection()
                       files.Add(Path.Combine(w.Docs, "a.txt"))
                       Clipboard.SetFileDropList(files)
                       w.SelectItems("a.txt")
                       w.List.ContextMenuStrip.Show(w.List, Point.Empty)
                   End Sub)
            Assert.True(Ui.Run(Function() w.Frm.munOperate.Visible AndAlso w.Frm.tsmiCopyFromPC.Enabled))
            Ui.Run(Sub() w.Frm.munOperate.Close())
        End Using
    End Sub

    <Fact>
    Public Sub Rename_OntoAFileReplacesIt()
        Using w = Open("renamefile")
            w.SelectItems("pic.png")
            Shortcut(w, Keys.F2)
            Edit(w, "a.txt")
            Assert.False(File.Exists(Path.Combine(w.Docs, "pic.png")))
            Assert.NotEqual("hello Notes", File.ReadAllText(Path.Combine(w.Docs, "a.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub NewFolder_LeftAtItsDefaultNameIsMade()
        Using w = Open("newdefault")
            Ui.Run(Sub() w.Item("a.txt").Focused = True)
            Ui.Run(Sub() Click(w.Frm.btnNewFolder))
            Edit(w, "file")
            Assert.True(Directory.Exists(Path.Combine(w.Docs, "file")))
        End Using
    End Sub

    <Fact>
    Public Sub Title_CountFollowsRefreshAndNewFolder()
        Using w = Open("count")
            File.WriteAllText(Path.Combine(w.Docs, "new.txt"), "n")
            Ui.Run(Sub() Click(w.Frm.btnRefresh))
            Assert.Equal("count (4)", Ui.Run(Function() w.Frm.lblTitle.Text))
            Ui.Run(Sub() Click(w.Frm.btnNewFolder))
            Edit(w, "Docs")
            Assert.Equal("count (5)", Ui.Run(Function() w.Frm.lblTitle.Text))
        End Using
    End Sub

    <Fact>
    Public Sub DragOut_KeepsTheRestOfTheTempFolder()
        Using w = Open("dragout")
            Dim part = Path.Combine(Folder.TempFolder, "download.part")
            File.WriteAllText(part, "x")
            w.SelectItems("pic.png")
            Ui.Run(Sub()
                       ' The item drag's data, dropped outside the main window.
                       w.Main.Location = New Point(-5000, -5000)
                       w.Frm.mDataObject = New DataObject("", New List(Of String)({"/Documents/pic.png"}))
                       Ui.Raise(w.Frm, "OnQueryContinueDrag", New QueryContinueDragEventArgs(0, False, DragAction.Drop))
                   End Sub)
            Assert.True(File.Exists(part))
            Assert.True(File.Exists(Ui.Run(Function() w.Frm.mDownloadFiles(0))))
        End Using
    End Sub

    <Fact>
    Public Sub Job9_InstallAndUninstallAddAndRemoveTheAppsNode()
        Using w = Open("apps")
            Dim ipa = Path.Combine(PcFolder(), "alpha.ipa")
            SoftTests.MakeIpa(ipa, "com.test.alpha", "Alpha", "1.0")
            Dim dev = Field(Of MobileDeviceManager)(w.Main, "_deviceManager").ConnectedDevices.First()
            dev.InstallApplication(ipa)
            Assert.True(Ui.WaitUntil(Function() w.Frm.tvwLeft.Nodes.ContainsKey("com.test.alpha")))
            Assert.Equal("Alpha", Ui.Run(Function() w.Frm.tvwLeft.Nodes("com.test.alpha").Text))
            dev.UninstallApplication("com.test.alpha")
            Assert.True(Ui.WaitUntil(Function() Not w.Frm.tvwLeft.Nodes.ContainsKey("com.test.alpha")))
            Assert.Equal(2, Ui.Run(Function() w.Frm.tvwLeft.Nodes.Count))
        End Using
    End Sub

    <Fact>
    Public Sub Job7_SearchesFileNamesAndMovesThroughResults()
        Using w = Open("search")
            Dim box = w.Frm.mfrmHeadFront
            Dim selected = Function() Ui.Run(Function() w.List.SelectedItems(0).Name)
            Ui.Run(Sub()
                       box.Text = ".txt"
                       Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                   End Sub)
            Assert.Equal("/Documents/a.txt", selected())
            Ui.Run(Sub() Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter)))
            Assert.Equal("/Documents/sub/b.txt", selected())
            Ui.Run(Sub() Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter)))
            Assert.Equal("/Documents/sub/deep/c.txt", selected())
            Ui.Run(Sub() Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter Or Keys.Shift)))
            Assert.Equal("/Documents/sub/b.txt", selected())
        End Using
    End Sub

    <Fact>
    Public Sub Job8_ThumbnailsForPicturesIconsForOtherFiles()
        Using w = Open("thumbs")
            Assert.True(Ui.WaitUntil(Function() w.Item("pic.png").ImageKey = "/Documents/pic.png"))
            Ui.Run(Sub()
                       Assert.Equal(View.LargeIcon, w.List.View)
                       Assert.Equal(".txt", w.Item("a.txt").ImageKey)
                       Assert.Equal("folder", w.Item("sub").ImageKey)
                       Assert.True(w.List.SmallImageList.Images.ContainsKey(".txt"))
                       Assert.True(w.List.LargeImageList.Images.ContainsKey("/Documents/pic.png"))
                   End Sub)
        End Using
    End Sub
End Class
