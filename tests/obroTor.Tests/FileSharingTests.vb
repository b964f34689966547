Imports System.IO
Imports System.Reflection
Imports Welmero.Device

''' <summary>
''' The file-sharing window as the File sharing tab opens it, on a device folder each test makes: one folder per
''' app with its Info.plist, icon and Documents.
''' </summary>
Public Class FileSharingTests
    Private Const NI As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Private Shared Function MakeDevice(name As String, Optional apps As String() = Nothing) As String
        Dim dev = Path.Combine(Ui.Root, "devices", name & "-" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(dev)
        For Each app In If(apps, {"com.test.notes|Notes", "com.test.reader|Reader"})
            Dim p = app.Split("|"c)
            Dim dir = Path.Combine(dev, p(1))
            Directory.CreateDirectory(Path.Combine(dir, "Documents", "sub", "deep"))
            File.WriteAllText(Path.Combine(dir, "Info.plist"), "<?xml version=""1.0"" encoding=""UTF-8""?><plist version=""1.0""><dict><key>CFBundleIdentifier</key><string>" & p(0) & "</string><key>CFBundleDisplayName</key><string>" & p(1) & "</string><key>UIFileSharingEnabled</key><true/></dict></plist>")
            File.WriteAllText(Path.Combine(dir, "Documents", "a.txt"), "hello " & p(1))
            File.WriteAllText(Path.Combine(dir, "Documents", "sub", "b.txt"), "bee")
            File.WriteAllText(Path.Combine(dir, "Documents", "sub", "deep", "c.txt"), "sea")
            Using bmp As New Bitmap(20, 20)
                bmp.SetPixel(1, 1, Color.Red)
                bmp.Save(Path.Combine(dir, "Documents", "pic.png"), Imaging.ImageFormat.Png)
                bmp.Save(Path.Combine(dir, "icon.png"), Imaging.ImageFormat.Png)
            End Using
        Next
        Return dev
    End Function

    Private Shared Function Docs(dev As String, Optional app As String = "Notes") As String
        Return Path.Combine(dev, app, "Documents")
    End Function

    ''' <summary>A control or field of a form by its name.</summary>
    Private Shared Function C(Of T)(o As Object, name As String) As T
        Dim ty = o.GetType()
        Do While ty IsNot Nothing
            Dim p = ty.GetProperty(name, NI Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return CType(p.GetValue(o), T)
            Dim f = ty.GetField(name, NI Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return CType(f.GetValue(o), T)
            ty = ty.BaseType
        Loop
        Throw New MissingMemberException(name)
    End Function

    ''' <summary>Raises a control's event the way the user's action does (OnClick, OnDoubleClick, OnKeyDown ...).</summary>
    Private Shared Sub Raise(ctl As Object, onName As String, e As EventArgs)
        Dim m = ctl.GetType().GetMethod(onName, NI, Nothing, {e.GetType()}, Nothing)
        m.Invoke(ctl, {e})
    End Sub

    Private Shared Sub Click(ctl As Object)
        If TypeOf ctl Is ToolStripItem Then
            CType(ctl, ToolStripItem).PerformClick()
        Else
            Raise(ctl, "OnClick", EventArgs.Empty)
        End If
    End Sub

    Private Class Win
        Implements IDisposable
        Public Main As obroTor.MainForm
        Public Frm As obroTor.frmFile
        Public Dev As String
        Public ReadOnly Property Tree As TreeView
            Get
                Return C(Of TreeView)(Frm, "tvwLeft")
            End Get
        End Property
        Public ReadOnly Property List As ListView
            Get
                Return CType(Frm.GetCurrentListView(), ListView)
            End Get
        End Property
        Public Function Names() As String
            Return Ui.Run(Function() String.Join(",", List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(s) s, StringComparer.Ordinal)))
        End Function
        Public Sub SelectApp(name As String)
            Ui.Run(Sub() Tree.SelectedNode = Tree.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = name))
        End Sub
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
                       If Main IsNot Nothing Then Main.Dispose() Else Frm.Dispose()
                   End Sub)
        End Sub
    End Class

    ''' <summary>Starts the main window, lets the device manager hold the device folders and checks the File sharing tab.</summary>
    Private Shared Function Open(ParamArray devs As String()) As Win
        Dim tf = GetType(Folder).GetProperty("TempFolder")
        If tf.CanWrite AndAlso tf.GetValue(Nothing) Is Nothing Then tf.SetValue(Nothing, Path.Combine(Ui.Root, "temp"))
        Dim w As New Win With {.Dev = If(devs.Length > 0, devs(0), Nothing)}
        Ui.Run(Sub()
                   Dim m = New MobileDeviceManager With {.ConnectedDevices = devs.Select(Function(d) New iPhoneDevice(d)).ToList()}
                   w.Frm = New obroTor.frmFile(Nothing, m.ConnectedDevices(0), obroTor.FileFormType.FileSharing, Nothing, m)
                   w.Frm.Show()
                   w.Frm.LoadFileSharingApps() : w.Frm.SetLoadingState(True) : w.Frm.StartLoadThread()
               End Sub)
        Assert.True(Ui.WaitUntil(Function() Not C(Of Control)(w.Frm, "pnlLoading").Visible))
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

    ''' <summary>Types a path into the next file dialog and accepts it.</summary>
    Private Shared Sub AnswerFileDialog(file As String)
        Dim isDialog As Func(Of Form, Boolean) = Function(f) f.Controls.OfType(Of ComboBox).Any() AndAlso f.Controls.OfType(Of Button).Count >= 2
        Assert.True(Ui.WaitUntil(Function() Application.OpenForms.Cast(Of Form).Any(isDialog)))
        Ui.Run(Sub()
                   Dim f = Application.OpenForms.Cast(Of Form).Last(isDialog)
                   Dim combo = f.Controls.OfType(Of ComboBox).First(Function(cb) cb.DropDownStyle = ComboBoxStyle.DropDown)
                   combo.Text = file
                   f.AcceptButton.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Types into the list's open label editor and presses Enter.</summary>
    Private Shared Sub Edit(w As Win, label As String)
        Ui.Run(Sub()
                   ' Mono keeps the label editor in the list's item control.
                   Dim items = w.List.GetType().BaseType.GetField("item_control", NI).GetValue(w.List)
                   Dim box = CType(items.GetType().GetField("edit_text_box", NI).GetValue(items), TextBox)
                   box.Text = label
                   Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
               End Sub)
    End Sub

    <Fact>
    Public Sub Job1_ListsTheDevicesAppsWithIcons()
        Using w = Open(MakeDevice("one"), MakeDevice("two", {"com.test.other|Other"}))
        Ui.Run(Sub()
                   Assert.Equal({"Notes", "Reader"}, w.Tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
                   Assert.True(w.Tree.ImageList.Images.ContainsKey("com.test.notes"))
                   Assert.Equal("com.test.notes", w.Tree.Nodes(0).ImageKey)
               End Sub)
        ' The device button's menu lists both devices; picking the other opens its window.
        Ui.Run(Sub() Click(C(Of Control)(w.Frm, "btnFileSharing")))
        Dim menu = C(Of ContextMenuStrip)(w.Frm, "menuFileSharing")
        Assert.Equal(2, Ui.Run(Function() menu.Items.Count))
        Ui.Run(Sub() menu.Items(1).PerformClick())
        Dim other As obroTor.frmFile = Nothing
        Assert.True(Ui.WaitUntil(Function()
                                     other = C(Of Panel)(w.Main, "pnlFileSharing").Controls.OfType(Of obroTor.frmFile).FirstOrDefault(Function(f) f.Visible)
                                     Return other IsNot w.Frm AndAlso C(Of TreeView)(other, "tvwLeft").Nodes.Count = 1
                                 End Function))
        End Using
    End Sub

    <Fact>
    Public Sub Job1_NoAppPanelAndNoDeviceNote()
        Using w = Open(MakeDevice("empty", {}))
        Assert.True(Ui.WaitUntil(Function() C(Of Control)(w.Frm, "pnlNoApp").Visible))
        Using none = Open()
        Assert.True(Ui.Run(Function() C(Of Control)(none.Main, "lblFileSharingNoDevice").Visible))
        End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job2_BrowsesFoldersGoesUpAndRefreshes()
        Using w = Open(MakeDevice("browse"))
        w.SelectApp("Reader")
        Assert.Equal("a.txt,pic.png,sub", w.Names())
        w.SelectItems("sub")
        Ui.Run(Sub() Raise(w.List, "OnDoubleClick", EventArgs.Empty))
        Assert.Equal("b.txt,deep", w.Names())
        Ui.Run(Sub() Click(C(Of Control)(w.Frm, "btnGoUpControl")))
        Assert.Equal("a.txt,pic.png,sub", w.Names())
        File.WriteAllText(Path.Combine(Docs(w.Dev, "Reader"), "new.txt"), "n")
        Ui.Run(Sub() Click(C(Of Control)(w.Frm, "btnRefresh")))
        Assert.Equal("a.txt,new.txt,pic.png,sub", w.Names())
        File.Delete(Path.Combine(Docs(w.Dev, "Reader"), "new.txt"))
        Ui.Run(Sub() Click(C(Of ToolStripItem)(w.Frm, "tsmiRefresh")))
        Assert.Equal("a.txt,pic.png,sub", w.Names())
        End Using
    End Sub

    <Fact>
    Public Sub Job3_UploadsByDialogPasteAndDrop()
        Using w = Open(MakeDevice("upload"))
        Dim src = Path.Combine(Ui.Root, "pc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(src, "folder", "inner"))
        File.WriteAllText(Path.Combine(src, "one.txt"), "1")
        File.WriteAllText(Path.Combine(src, "two.txt"), "2")
        File.WriteAllText(Path.Combine(src, "folder", "inner", "x.txt"), "x")
        ' The upload button's menu, then the file dialog.
        Ui.Run(Sub() w.Frm.BeginInvoke(New Action(Sub() Click(C(Of ToolStripItem)(w.Frm, "menuUploadFiles")))))
        AnswerFileDialog(Path.Combine(src, "one.txt"))
        Assert.True(Ui.WaitUntil(Function() w.Names().Contains("one.txt")))
        ' Files copied on the PC and pasted.
        Ui.Run(Sub()
                   Dim files As New Specialized.StringCollection()
                   files.Add(Path.Combine(src, "two.txt"))
                   Clipboard.SetFileDropList(files)
                   Raise(w.List, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
               End Sub)
        Assert.True(Ui.WaitUntil(Function() w.Names().Contains("two.txt")))
        ' A whole folder dropped onto the list.
        Ui.Run(Sub() Raise(w.List, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {Path.Combine(src, "folder")}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)))
        Assert.True(Ui.WaitUntil(Function() w.Names().Contains("folder")))
        Assert.Equal("x", File.ReadAllText(Path.Combine(Docs(w.Dev), "folder", "inner", "x.txt")))
        Assert.Equal("2", File.ReadAllText(Path.Combine(Docs(w.Dev), "two.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub Upload_NameClashGetsANumberAndCancelStopsMidway()
        Using w = Open(MakeDevice("clash"))
        Dim src = Path.Combine(Ui.Root, "pc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(src)
        Dim files As New List(Of String)
        For Each n In {"a.txt", "f1.txt", "f2.txt", "f3.txt"}
            File.WriteAllText(Path.Combine(src, n), "new " & n)
            files.Add(Path.Combine(src, n))
        Next
        ' The first progress line cancels: the file being copied lands, the rest do not.
        Ui.Run(Sub()
                   Dim cancelled = False
                   AddHandler C(Of Control)(w.Frm, "lblCurrentFile").TextChanged, Sub()
                                                                                   If cancelled Then Return
                                                                                   cancelled = True
                                                                                   Click(C(Of Control)(w.Frm, "btnAbrot"))
                                                                               End Sub
                   Raise(w.List, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, files.ToArray()), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
               End Sub)
        Assert.True(Ui.WaitUntil(Function() w.Names().Contains("a.txt1")))
        Assert.Equal("hello Notes", File.ReadAllText(Path.Combine(Docs(w.Dev), "a.txt")))
        Assert.Equal("new a.txt", File.ReadAllText(Path.Combine(Docs(w.Dev), "a.txt1")))
        Assert.False(File.Exists(Path.Combine(Docs(w.Dev), "f1.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub Job4_ExportsToAChosenFolderAndOpensAFile()
        Using w = Open(MakeDevice("export"))
        Dim dest = Path.Combine(Ui.Root, "export-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dest)
        w.SelectItems("a.txt", "sub")
        Ui.Run(Sub() w.Frm.BeginInvoke(New Action(Sub() Click(C(Of Control)(w.Frm, "btnExport")))))
        AnswerFileDialog(Path.Combine(dest, "chosen"))
        Assert.True(Ui.WaitUntil(Function() File.Exists(Path.Combine(dest, "sub", "deep", "c.txt"))))
        Assert.Equal("hello Notes", File.ReadAllText(Path.Combine(dest, "a.txt")))
        ' Opening copies the file to the program's temp folder.
        w.SelectItems("a.txt")
        Ui.Run(Sub() Click(C(Of ToolStripItem)(w.Frm, "tsmiOpenFile")))
        Dim copies = Directory.GetFiles(Folder.TempFolder, "a.txt", SearchOption.AllDirectories)
        Assert.Single(copies)
        Assert.Equal("hello Notes", File.ReadAllText(copies(0)))
        End Using
    End Sub

    <Fact>
    Public Sub Job5_DeletesRenamesAndCreatesFolders()
        Using w = Open(MakeDevice("edit"))
        ' Delete a file and a non-empty folder after the confirmation.
        w.SelectItems("a.txt", "sub")
        Ui.Run(Sub() w.Frm.BeginInvoke(New Action(Sub() Raise(w.List, "OnKeyDown", New KeyEventArgs(Keys.Delete)))))
        AnswerOk()
        Assert.True(Ui.WaitUntil(Function() w.Names() = "pic.png"))
        Assert.False(Directory.Exists(Path.Combine(Docs(w.Dev), "sub")))
        Assert.False(File.Exists(Path.Combine(Docs(w.Dev), "a.txt")))
        Assert.Equal(0, Ui.Run(Function() w.Tree.SelectedNode.Nodes.Count))
        ' Rename in place.
        w.SelectItems("pic.png")
        Ui.Run(Sub() Click(C(Of ToolStripItem)(w.Frm, "tsmiRename")))
        Edit(w, "photo.png")
        Assert.True(File.Exists(Path.Combine(Docs(w.Dev), "photo.png")))
        ' A new folder reaches the device and the tree.
        Ui.Run(Sub() Click(C(Of Control)(w.Frm, "btnNewFolder")))
        Edit(w, "Docs")
        Assert.True(Directory.Exists(Path.Combine(Docs(w.Dev), "Docs")))
        Assert.True(Ui.Run(Function() w.Tree.SelectedNode.Nodes.ContainsKey("/Documents/Docs")))
        End Using
    End Sub

    <Fact>
    Public Sub NewFolder_NestedPathAndNameClash()
        Using w = Open(MakeDevice("nested"))
        w.SelectItems("sub")
        Ui.Run(Sub() Raise(w.List, "OnDoubleClick", EventArgs.Empty))
        Assert.Equal("b.txt,deep", w.Names())
        ' Nested: the folder is made inside the folder shown.
        Ui.Run(Sub() Click(C(Of ToolStripItem)(w.Frm, "tsmiNewFolder")))
        Edit(w, "inner")
        Assert.True(Directory.Exists(Path.Combine(Docs(w.Dev), "sub", "inner")))
        ' A name taken by a folder is refused.
        Ui.Run(Sub() Click(C(Of ToolStripItem)(w.Frm, "tsmiNewFolder")))
        Edit(w, "deep")
        Assert.Equal(2, Directory.GetDirectories(Path.Combine(Docs(w.Dev), "sub")).Length)
        End Using
    End Sub

    <Fact>
    Public Sub Job7_SearchesFileNamesAndMovesThroughResults()
        Using w = Open(MakeDevice("search"))
        Dim box = C(Of Control)(w.Frm, "mfrmHeadFront")
        Ui.Run(Sub()
                   box.Text = ".txt"
                   Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
               End Sub)
        Assert.Equal("a.txt", Ui.Run(Function() w.List.SelectedItems(0).Text))
        Ui.Run(Sub() Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter)))
        Assert.Equal("b.txt", Ui.Run(Function() w.List.SelectedItems(0).Text))
        Ui.Run(Sub() Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter)))
        Assert.Equal("/Documents/sub/deep/c.txt", Ui.Run(Function() w.List.SelectedItems(0).Name))
        Ui.Run(Sub() Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter Or Keys.Shift)))
        Assert.Equal("b.txt", Ui.Run(Function() w.List.SelectedItems(0).Text))
        End Using
    End Sub

    <Fact>
    Public Sub Job8_ThumbnailsForPicturesIconsForOtherFiles()
        Using w = Open(MakeDevice("thumbs"))
        Assert.True(Ui.WaitUntil(Function() w.Item("pic.png").ImageKey = "/Documents/pic.png"))
        Ui.Run(Sub()
                   Assert.Equal(".txt", w.Item("a.txt").ImageKey)
                   Assert.Equal("folder", w.Item("sub").ImageKey)
                   Assert.True(w.List.SmallImageList.Images.ContainsKey(".txt"))
                   Assert.True(w.List.LargeImageList.Images.ContainsKey("/Documents/pic.png"))
               End Sub)
        End Using
    End Sub
End Class
