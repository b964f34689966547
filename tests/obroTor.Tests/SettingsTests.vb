Imports System.Reflection
Imports obroTor

''' <summary>The settings dialog (SetForm) as the main window opens it: issue 6.</summary>
Public Class SettingsTests


    ''' <summary>Types one character into a control as the window system delivers it (WM_CHAR).</summary>
    Private Shared Sub TypeChar(c As Control, ch As Char)
        Dim m As Message = Message.Create(c.Handle, &H102, New IntPtr(AscW(ch)), IntPtr.Zero)
        GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {m})
    End Sub

    ''' <summary>Starts an action of the main window that opens the modal dialog, without waiting for it, and returns the dialog once shown.</summary>
    Private Shared _opened As Boolean

    Private Shared Function OpenSetForm(main As MainForm, open As Action) As SetForm
        _opened = False
        Ui.Run(Sub() main.BeginInvoke(Sub()
                                          Try
                                              open()
                                          Finally
                                              _opened = True
                                          End Try
                                      End Sub))
        Dim frm As SetForm = Nothing
        Assert.True(Ui.WaitUntil(Function()
                                     frm = Application.OpenForms.OfType(Of SetForm)().FirstOrDefault()
                                     Return frm IsNot Nothing AndAlso frm.Visible
                                 End Function), "SetForm did not open")
        Return frm
    End Function

    Private Shared Function OpenBySettingsButton(main As MainForm) As SetForm
        Return OpenSetForm(main, Sub() Click(main.btnSet))
    End Function

    ''' <summary>Clicks a button of the dialog and waits until the dialog is gone and the action that opened it has ended.</summary>
    Private Shared Sub CloseBy(button As Control)
        Ui.Run(Sub() Click(button))
        Assert.True(Ui.WaitUntil(Function() _opened AndAlso Not Application.OpenForms.OfType(Of SetForm)().Any()), "SetForm did not close")
    End Sub

    ''' <summary>Runs a test on a started main window, then closes what is left open.</summary>
    Private Shared Sub WithMainForm(test As Action(Of MainForm))
        Dim main As MainForm = StartTests.StartMainForm()
        Dim storedIni As Byte() = If(IO.File.Exists(Folder.ConfigIniFile), IO.File.ReadAllBytes(Folder.ConfigIniFile), Nothing)
        Try
            test(main)
        Finally
            Ui.Run(Sub()
                       For Each f As SetForm In Application.OpenForms.OfType(Of SetForm)().ToList()
                           f.Close()
                       Next
                   End Sub)
            Ui.WaitUntil(Function() Not Application.OpenForms.OfType(Of SetForm)().Any())
            Ui.Run(Sub()
                       main._DownManage.AppExist()
                       main.Dispose()
                   End Sub)
            ' The other tests find the settings as they were.
            If storedIni IsNot Nothing Then
                IO.File.WriteAllBytes(Folder.ConfigIniFile, storedIni)
            ElseIf IO.File.Exists(Folder.ConfigIniFile) Then
                IO.File.Delete(Folder.ConfigIniFile)
            End If
        End Try
    End Sub

    <Fact>
    Public Sub SettingsButtonAndTrayMenuOpenTheDialogModallyOverTheMainWindow()
        WithMainForm(Sub(main)
                         Dim frm As SetForm = OpenBySettingsButton(main)
                         Ui.Run(Sub()
                                    Assert.True(frm.Modal)
                                    Assert.Same(main, frm.Owner)
                                    Assert.Equal(IniSettingCommon.GetDownloadSoftFolder(), frm.txtDownFolder.Text)
                                    Assert.Equal(main._DownManage.MaxDownloadCount.ToString(), frm.txtTaskMum.Text)
                                    ' The tab buttons show one panel at a time.
                                    Assert.True(frm.pnlBasic.Visible)
                                    Assert.False(frm.pnlAccount.Visible)
                                    frm.rbtnAccount.Checked = True
                                    Assert.True(frm.pnlAccount.Visible)
                                    Assert.False(frm.pnlBasic.Visible)
                                    frm.rbtnWebsite.Checked = True
                                    Assert.True(frm.pnlWebsite.Visible)
                                    Assert.False(frm.pnlAccount.Visible)
                                End Sub)
                         CloseBy(frm.btn_close)

                         frm = OpenSetForm(main, Sub() main.menuItemSet.PerformClick())
                         Ui.Run(Sub() Assert.Same(main, frm.Owner))
                         CloseBy(frm.btnCancle)
                     End Sub)
    End Sub

    <Fact>
    Public Sub SaveStoresEveryValueTheProgramReadsAndReopenShowsThem()
        WithMainForm(Sub(main)
                         Dim folderPath As String = IO.Path.Combine(Ui.Root, "downloads-" & Guid.NewGuid().ToString("N"))
                         Dim frm As SetForm = OpenBySettingsButton(main)
                         Dim sound As Boolean
                         Ui.Run(Sub()
                                    frm.txtDownFolder.Text = folderPath
                                    frm.txtTaskMum.Text = "7"
                                    frm.txt115Account.Text = "user115"
                                    frm.txt115Pwd.Text = "secret"
                                    frm.txtWebsiteContent.Text = "a.example" & vbCrLf & "b.example"
                                    frm.rdbExist.Checked = True
                                    sound = Not frm.chkSound.Checked
                                    frm.chkSound.Checked = sound
                                End Sub)
                         CloseBy(frm.btnOK)

                         Assert.Equal(folderPath, IniSettingCommon.GetDownloadSoftFolder())
                         Assert.Equal("user115", IniSettingCommon.GetUser115Account().Key)
                         Assert.Equal("secret", IniSettingCommon.GetUser115Account().Value)
                         Assert.Equal(sound, IniSetting.GetSoundValue)
                         Assert.Equal(CInt(CloseAction.Close), IniSetting.GetCloseAction())
                         ' The download manager takes the new task count at once.
                         Assert.Equal(7, Ui.Run(Function() main._DownManage.MaxDownloadCount))

                         frm = OpenBySettingsButton(main)
                         Ui.Run(Sub()
                                    Assert.Equal(folderPath, frm.txtDownFolder.Text)
                                    Assert.Equal("7", frm.txtTaskMum.Text)
                                    Assert.Equal("user115", frm.txt115Account.Text)
                                    Assert.Equal("secret", frm.txt115Pwd.Text)
                                    Assert.Equal("a.example" & vbCrLf & "b.example", frm.txtWebsiteContent.Text)
                                    Assert.True(frm.rdbExist.Checked)
                                    Assert.Equal(sound, frm.chkSound.Checked)
                                End Sub)
                         CloseBy(frm.btnCancle)
                     End Sub)
    End Sub

    <Fact>
    Public Sub CancelAndCloseKeepTheOldValues()
        WithMainForm(Sub(main)
                         Dim frm As SetForm = OpenBySettingsButton(main)
                         CloseBy(frm.btnOK)
                         Dim before As String = IO.File.ReadAllText(Folder.ConfigIniFile)
                         Dim oldFolder As String = IniSettingCommon.GetDownloadSoftFolder()
                         Dim oldCount As Integer = Ui.Run(Function() main._DownManage.MaxDownloadCount)

                         For Each button As Func(Of SetForm, Control) In {Function(f As SetForm) CType(f.btnCancle, Control), Function(f As SetForm) f.btn_close}
                             frm = OpenBySettingsButton(main)
                             Ui.Run(Sub()
                                        frm.txtDownFolder.Text = IO.Path.Combine(Ui.Root, "elsewhere")
                                        frm.txtTaskMum.Text = CStr(oldCount + 2)
                                        frm.chkAutoInstall.Checked = Not frm.chkAutoInstall.Checked
                                    End Sub)
                             CloseBy(button(frm))
                             Assert.Equal(before, IO.File.ReadAllText(Folder.ConfigIniFile))
                             Assert.Equal(oldCount, Ui.Run(Function() main._DownManage.MaxDownloadCount))
                         Next

                         frm = OpenBySettingsButton(main)
                         Ui.Run(Sub() Assert.Equal(oldFolder, frm.txtDownFolder.Text))
                         CloseBy(frm.btnCancle)
                     End Sub)
    End Sub

    <Fact>
    Public Sub TaskCountTakesDigitsOnlyFromTheKeyboard()
        WithMainForm(Sub(main)
                         Dim frm As SetForm = OpenBySettingsButton(main)
                         Dim typeInto = Function(box As tbTextBox, keys As String) As String
                                            Ui.Run(Sub()
                                                       box.Text = ""
                                                       box.txtFocus()
                                                       For Each c As Char In keys
                                                           TypeChar(box.InnerTextBox, c)
                                                       Next
                                                   End Sub)
                                            Return Ui.Run(Function() box.Text)
                                        End Function
                         Assert.Equal("123", typeInto(frm.txtTaskMum, "a1b2x3"))
                         ' A box without TypeNumber takes letters.
                         Assert.Equal("ab1", typeInto(frm.txt115Account, "ab1"))
                         CloseBy(frm.btnCancle)
                     End Sub)
    End Sub

    <Fact>
    Public Sub WebsiteBoxShowsEveryLineTyped()
        WithMainForm(Sub(main)
                         Dim frm As SetForm = OpenBySettingsButton(main)
                         Ui.Run(Sub()
                                    frm.rbtnWebsite.Checked = True
                                    Assert.Equal(frm.txtWebsiteContent.ClientSize, frm.txtWebsiteContent.InnerTextBox.Size)
                                End Sub)
                         CloseBy(frm.btnCancle)
                     End Sub)
    End Sub

    <Fact>
    Public Sub NewTasksAndThePackageReaderUseTheFolderSetHere()
        WithMainForm(Sub(main)
                         Dim folderPath As String = IO.Path.Combine(Ui.Root, "newtasks-" & Guid.NewGuid().ToString("N"))
                         IO.Directory.CreateDirectory(folderPath)
                         Dim ipa As String = IO.Path.Combine(Ui.Root, "setting-" & Guid.NewGuid().ToString("N") & ".ipa")
                         SoftTests.MakeIpa(ipa, "com.test.settingfolder", "SettingFolder", "1.0")
                         Assert.True(Ui.WaitUntil(Function() main._PackageReader IsNot Nothing AndAlso main._PackageReader.IsLoadCompleted))
                         Dim frm As SetForm = OpenBySettingsButton(main)
                         Ui.Run(Sub() frm.txtDownFolder.Text = folderPath)
                         CloseBy(frm.btnOK)
                         ' A package arriving in the new folder, once the reader watches it, reaches the reader.
                         Threading.Thread.Sleep(1500)
                         IO.File.Move(ipa, IO.Path.Combine(folderPath, "Setting.ipa"))

                         ' The next download, added in the New Task dialog, saves its file there.
                         Using srv As New DownloadServer()
                             Dim url As String = srv.Add("setting.bin", 40000)
                             Ui.Run(Sub() main.BeginInvoke(Sub() Click(main.btnNewTask)))
                             Dim dlg As NewTaskForm = Nothing
                             Assert.True(Ui.WaitUntil(Function()
                                                          dlg = Application.OpenForms.OfType(Of NewTaskForm)().FirstOrDefault()
                                                          Return dlg IsNot Nothing
                                                      End Function), "NewTaskForm did not open")
                             Ui.Run(Sub()
                                        dlg.txtUrl.Text = url
                                        dlg.btnOK.PerformClick()
                                    End Sub)
                             Dim saved As String = IO.Path.Combine(folderPath, "setting.bin")
                             Assert.True(Ui.WaitUntil(Function() IO.File.Exists(saved) AndAlso IO.File.ReadAllBytes(saved).SequenceEqual(srv.Files("setting.bin"))), "the download is not in the folder set here")
                         End Using
                         Assert.True(Ui.WaitUntil(Function() main._PackageReader.Packages.Any(Function(p) p.Identifier = "com.test.settingfolder")), "the package reader did not read the new folder")
                     End Sub)
    End Sub

    <Fact>
    Public Sub SelectFolderButtonPutsTheChosenFolderIntoTheBox()
        WithMainForm(Sub(main)
                         Dim chosen As String = IO.Path.Combine(Ui.Root, "pick-" & Guid.NewGuid().ToString("N"))
                         IO.Directory.CreateDirectory(chosen)
                         Dim frm As SetForm = OpenBySettingsButton(main)
                         Ui.Run(Sub() frm.BeginInvoke(Sub() Click(frm.btnSelectDownFolder)))
                         ' A folder is chosen in the folder dialog.
                         Dim dlg As Form = Nothing
                         Assert.True(Ui.WaitUntil(Function()
                                                      dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Controls.OfType(Of TreeView)().Any())
                                                      Return dlg IsNot Nothing AndAlso dlg.Visible
                                                  End Function), "the folder dialog did not open")
                         Ui.Run(Sub()
                                    Dim tree As TreeView = dlg.Controls.OfType(Of TreeView)().First()
                                    ' Mono's tree keeps each folder's path in the node's Tag: walk from the file system root.
                                    Dim computer As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "My Computer")
                                    computer.Expand()
                                    Dim node As TreeNode = computer.Nodes.Cast(Of TreeNode)().First(Function(n) CStr(n.Tag) = "/")
                                    While CStr(node.Tag).TrimEnd("/"c) <> chosen
                                        node.Expand()
                                        node = node.Nodes.Cast(Of TreeNode)().First(Function(n) chosen = CStr(n.Tag).TrimEnd("/"c) OrElse chosen.StartsWith(CStr(n.Tag).TrimEnd("/"c) & "/"))
                                    End While
                                    tree.SelectedNode = node
                                    dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                End Sub)
                         Assert.True(Ui.WaitUntil(Function() frm.txtDownFolder.Text = chosen), "the chosen folder is not in the box")
                         CloseBy(frm.btnCancle)
                     End Sub)
    End Sub

    <Fact>
    Public Sub OpenFolderButtonCreatesAMissingDownloadFolder()
        WithMainForm(Sub(main)
                         Dim folderPath As String = IO.Path.Combine(Ui.Root, "open-" & Guid.NewGuid().ToString("N"))
                         Dim frm As SetForm = OpenBySettingsButton(main)
                         Ui.Run(Sub()
                                    frm.txtDownFolder.Text = folderPath
                                    Click(frm.btnOpenDownFolder)
                                End Sub)
                         Assert.True(IO.Directory.Exists(folderPath))
                         CloseBy(frm.btnCancle)
                     End Sub)
    End Sub

    <Fact>
    Public Sub SaveKeepsStoredValuesTheControlsCannotHold()
        WithMainForm(Sub(main)
                         ' A culture name matches none of the blank language items; a blank folder or task count is no value;
                         ' no close action is stored yet.
                         IniClass.SetIniSectionKey(MainForm.SysLanguageSectinKey, MainForm.SysLanguageKey, "fr-FR", Folder.ConfigIniFile)
                         IniSetting.SetMaxDownloadCount(4)
                         IniClass.SetIniSectionKey(IniSetting.Section, "CloseAction", "", Folder.ConfigIniFile)
                         Dim folderPath As String = IniSettingCommon.GetDownloadSoftFolder()
                         Dim frm As SetForm = OpenBySettingsButton(main)
                         Ui.Run(Sub()
                                    frm.txtDownFolder.Text = " "
                                    frm.txtTaskMum.Text = ""
                                End Sub)
                         CloseBy(frm.btnOK)
                         Assert.Equal("fr-FR", IniClass.GetIniSectionKey(MainForm.SysLanguageSectinKey, MainForm.SysLanguageKey, Folder.ConfigIniFile))
                         Assert.Equal(4, IniSetting.GetMaxDownloadCount())
                         Assert.Equal(folderPath, IniSettingCommon.GetDownloadSoftFolder())
                         ' The close keeps asking: the shown default close action is not stored.
                         Assert.Equal(-1, IniSetting.GetCloseAction())
                     End Sub)
    End Sub
End Class
