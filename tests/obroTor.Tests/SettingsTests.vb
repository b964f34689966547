Imports System.Reflection
Imports obroTor

''' <summary>The settings dialog (SetForm) as the main window opens it: issue 6.</summary>
Public Class SettingsTests
    Private Shared _main As MainForm

    ''' <summary>The main window, created and shown on the UI thread as My.Application does.</summary>
    Private Shared Function Main() As MainForm
        If _main Is Nothing Then
            _main = Ui.Run(Function()
                               Dim f As New MainForm()
                               f.Show()
                               Return f
                           End Function)
        End If
        Return _main
    End Function

    ''' <summary>A control field of a form (the designer's fields are Friend).</summary>
    Private Shared Function Ctl(Of T)(owner As Object, name As String) As T
        Return CType(owner.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(owner), T)
    End Function

    ''' <summary>The ini section and key of the UI language (MainForm's Friend fields).</summary>
    Private Shared Function LanguageKey(i As Integer) As String
        Dim name As String = If(i = 0, "SysLanguageSectinKey", "SysLanguageKey")
        Return CStr(GetType(MainForm).GetField(name, BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing))
    End Function

    ''' <summary>Types one character into a control as the window system delivers it (WM_CHAR).</summary>
    Private Shared Sub TypeChar(c As Control, ch As Char)
        Dim m As Message = Message.Create(c.Handle, &H102, New IntPtr(AscW(ch)), IntPtr.Zero)
        GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {m})
    End Sub

    Private Shared Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Starts an action that opens the modal dialog, without waiting for it, and returns the dialog once shown.</summary>
    Private Shared Function OpenSetForm(open As Action) As SetForm
        Dim m As MainForm = Main()
        ' A dialog left open by a failed test is closed first.
        Ui.Run(Sub()
                   For Each f As SetForm In Application.OpenForms.OfType(Of SetForm)().ToList()
                       f.Close()
                   Next
               End Sub)
        Assert.True(Ui.WaitUntil(Function() Not Application.OpenForms.OfType(Of SetForm)().Any()))
        Ui.Run(Sub() m.BeginInvoke(open))
        Dim frm As SetForm = Nothing
        Assert.True(Ui.WaitUntil(Function()
                                     frm = Application.OpenForms.OfType(Of SetForm)().FirstOrDefault()
                                     Return frm IsNot Nothing AndAlso frm.Visible
                                 End Function), "SetForm did not open")
        Return frm
    End Function

    Private Shared Function OpenBySettingsButton() As SetForm
        Return OpenSetForm(Sub() Click(Ctl(Of Control)(Main(), "btnSet")))
    End Function

    ''' <summary>Clicks a button of the dialog and waits until the dialog is gone.</summary>
    Private Shared Sub CloseBy(frm As SetForm, button As String)
        Ui.Run(Sub() Click(Ctl(Of Control)(frm, button)))
        Assert.True(Ui.WaitUntil(Function() Not Application.OpenForms.OfType(Of SetForm)().Any()), "SetForm did not close")
    End Sub

    <Fact>
    Public Sub SettingsButtonAndTrayMenuOpenTheDialogModallyOverTheMainWindow()
        Dim frm As SetForm = OpenBySettingsButton()
        Ui.Run(Sub()
                   Assert.True(frm.Modal)
                   Assert.Same(Main(), frm.Owner)
                   Assert.Equal(IniSettingCommon.GetDownloadSoftFolder(), Ctl(Of Control)(frm, "txtDownFolder").Text)
                   ' The tab buttons show one panel at a time.
                   Assert.True(Ctl(Of Panel)(frm, "pnlBasic").Visible)
                   Assert.False(Ctl(Of Panel)(frm, "pnlAccount").Visible)
                   Ctl(Of RadioButton)(frm, "rbtnAccount").Checked = True
                   Assert.True(Ctl(Of Panel)(frm, "pnlAccount").Visible)
                   Assert.False(Ctl(Of Panel)(frm, "pnlBasic").Visible)
                   Ctl(Of RadioButton)(frm, "rbtnWebsite").Checked = True
                   Assert.True(Ctl(Of Panel)(frm, "pnlWebsite").Visible)
                   Assert.False(Ctl(Of Panel)(frm, "pnlAccount").Visible)
               End Sub)
        CloseBy(frm, "btn_close")

        frm = OpenSetForm(Sub() Ctl(Of ToolStripMenuItem)(Main(), "menuItemSet").PerformClick())
        Ui.Run(Sub() Assert.Same(Main(), frm.Owner))
        CloseBy(frm, "btnCancle")
    End Sub

    <Fact>
    Public Sub SaveStoresEveryValueTheProgramReadsAndReopenShowsThem()
        Dim folderPath As String = IO.Path.Combine(Ui.Root, "Downloads-" & Guid.NewGuid().ToString("N"))
        Dim frm As SetForm = OpenBySettingsButton()
        Dim sound As Boolean
        Ui.Run(Sub()
                   Ctl(Of Control)(frm, "txtDownFolder").Text = folderPath
                   Ctl(Of Control)(frm, "txtTaskMum").Text = "7"
                   Ctl(Of Control)(frm, "txt115Account").Text = "user115"
                   Ctl(Of Control)(frm, "txt115Pwd").Text = "secret"
                   Ctl(Of Control)(frm, "txtWebsiteContent").Text = "a.example" & vbCrLf & "b.example"
                   Ctl(Of RadioButton)(frm, "rdbExist").Checked = True
                   sound = Not Ctl(Of CheckBox)(frm, "chkSound").Checked
                   Ctl(Of CheckBox)(frm, "chkSound").Checked = sound
               End Sub)
        CloseBy(frm, "btnOK")

        Assert.Equal(folderPath, IniSettingCommon.GetDownloadSoftFolder())
        Assert.Equal(7, IniSetting.GetMaxDownloadCount())
        Assert.Equal("user115", IniSettingCommon.GetUser115Account().Key)
        Assert.Equal("secret", IniSettingCommon.GetUser115Account().Value)
        Assert.Equal(sound, IniSetting.GetSoundValue)
        Assert.Equal(CInt(CloseAction.Close), IniSetting.GetCloseAction())
        ' What the program reads changes at once: the download manager's task count.
        Ui.Run(Sub()
                   Assert.Equal(7, CInt(GetType(MainForm).GetMethod("GetMaxDownloadCount", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Main(), Nothing)))
                   If Main()._DownManage IsNot Nothing Then Assert.Equal(7, Main()._DownManage.MaxDownloadCount)
               End Sub)

        frm = OpenBySettingsButton()
        Ui.Run(Sub()
                   Assert.Equal(folderPath, Ctl(Of Control)(frm, "txtDownFolder").Text)
                   Assert.Equal("7", Ctl(Of Control)(frm, "txtTaskMum").Text)
                   Assert.Equal("user115", Ctl(Of Control)(frm, "txt115Account").Text)
                   Assert.Equal("secret", Ctl(Of Control)(frm, "txt115Pwd").Text)
                   Assert.Equal("a.example" & vbCrLf & "b.example", Ctl(Of Control)(frm, "txtWebsiteContent").Text)
                   Assert.True(Ctl(Of RadioButton)(frm, "rdbExist").Checked)
                   Assert.Equal(sound, Ctl(Of CheckBox)(frm, "chkSound").Checked)
               End Sub)
        CloseBy(frm, "btnCancle")
    End Sub

    <Fact>
    Public Sub CancelAndCloseKeepTheOldValues()
        Dim frm As SetForm = OpenBySettingsButton()
        CloseBy(frm, "btnOK")
        Dim before As String = IO.File.ReadAllText(Folder.ConfigIniFile)
        Dim oldFolder As String = IniSettingCommon.GetDownloadSoftFolder()

        For Each button As String In {"btnCancle", "btn_close"}
            frm = OpenBySettingsButton()
            Ui.Run(Sub()
                       Ctl(Of Control)(frm, "txtDownFolder").Text = IO.Path.Combine(Ui.Root, "Elsewhere")
                       Ctl(Of Control)(frm, "txtTaskMum").Text = "9"
                       Ctl(Of CheckBox)(frm, "chkAutoInstall").Checked = Not Ctl(Of CheckBox)(frm, "chkAutoInstall").Checked
                   End Sub)
            CloseBy(frm, button)
            Assert.Equal(before, IO.File.ReadAllText(Folder.ConfigIniFile))
        Next

        frm = OpenBySettingsButton()
        Ui.Run(Sub() Assert.Equal(oldFolder, Ctl(Of Control)(frm, "txtDownFolder").Text))
        CloseBy(frm, "btnCancle")
    End Sub

    <Fact>
    Public Sub TaskCountTakesDigitsOnlyFromTheKeyboard()
        Dim frm As SetForm = OpenBySettingsButton()
        ' Keys go to the edit box inside the tbTextBox, or to the tbTextBox itself.
        Dim typeInto = Function(name As String, keys As String) As String
                           Dim box As Control = Ctl(Of Control)(frm, name)
                           Dim edit As Control = If(box.Controls.OfType(Of TextBoxBase)().FirstOrDefault(), box)
                           Ui.Run(Sub()
                                      box.Text = ""
                                      edit.Focus()
                                      For Each c As Char In keys
                                          TypeChar(edit, c)
                                      Next
                                  End Sub)
                           Return Ui.Run(Function() box.Text)
                       End Function
        Assert.Equal("123", typeInto("txtTaskMum", "a1b2x3"))
        ' A box without TypeNumber takes letters.
        Assert.Equal("ab1", typeInto("txt115Account", "ab1"))
        CloseBy(frm, "btnCancle")
    End Sub

    <Fact>
    Public Sub NewTasksSaveIntoTheFolderSetHere()
        Dim folderPath As String = IO.Path.Combine(Ui.Root, "NewTasks-" & Guid.NewGuid().ToString("N"))
        Dim frm As SetForm = OpenBySettingsButton()
        Ui.Run(Sub() Ctl(Of Control)(frm, "txtDownFolder").Text = folderPath)
        CloseBy(frm, "btnOK")

        Dim info As MultiThreadDownloadItemInfo = CheckDownloadClass.GetNewDownloadInfo("http://127.0.0.1:1/app.ipa", "", "", "", "", False)
        Assert.Equal(folderPath, info.SavePath)
    End Sub

    <Fact>
    Public Sub OpenFolderButtonCreatesAMissingDownloadFolder()
        Dim folderPath As String = IO.Path.Combine(Ui.Root, "Open-" & Guid.NewGuid().ToString("N"))
        Dim frm As SetForm = OpenBySettingsButton()
        Ui.Run(Sub()
                   Ctl(Of Control)(frm, "txtDownFolder").Text = folderPath
                   Click(Ctl(Of Control)(frm, "btnOpenDownFolder"))
               End Sub)
        Assert.True(IO.Directory.Exists(folderPath))
        CloseBy(frm, "btnCancle")
    End Sub

    <Fact>
    Public Sub SaveKeepsStoredValuesTheControlsCannotHold()
        ' A culture name matches none of the blank language items; a blank folder or task count is no value.
        IniClass.SetIniSectionKey(LanguageKey(0), LanguageKey(1), "fr-FR", Folder.ConfigIniFile)
        IniSetting.SetMaxDownloadCount(4)
        Dim folderPath As String = IniSettingCommon.GetDownloadSoftFolder()
        Dim frm As SetForm = OpenBySettingsButton()
        Ui.Run(Sub()
                   Ctl(Of Control)(frm, "txtDownFolder").Text = " "
                   Ctl(Of Control)(frm, "txtTaskMum").Text = ""
               End Sub)
        CloseBy(frm, "btnOK")
        Assert.Equal("fr-FR", IniClass.GetIniSectionKey(LanguageKey(0), LanguageKey(1), Folder.ConfigIniFile))
        Assert.Equal(4, IniSetting.GetMaxDownloadCount())
        Assert.Equal(folderPath, IniSettingCommon.GetDownloadSoftFolder())
    End Sub

    <Fact>
    Public Sub IniFileKeepsOtherSectionsAndKeysWhenOneIsWritten()
        Dim ini As String = IO.Path.Combine(Ui.Root, "rules-" & Guid.NewGuid().ToString("N"), "t.ini")
        Assert.Equal("", IniClass.GetIniSectionKey("A", "k", ini))
        IniClass.SetIniSectionKey("A", "k", "1", ini)
        IniClass.SetIniSectionKey("B", "k", "x=y", ini)
        IniClass.SetIniSectionKey("A", "j", "2", ini)
        IniClass.SetIniSectionKey("A", "k", "3", ini)
        Assert.Equal("3", IniClass.GetIniSectionKey("A", "k", ini))
        Assert.Equal("2", IniClass.GetIniSectionKey("A", "j", ini))
        Assert.Equal("x=y", IniClass.GetIniSectionKey("B", "k", ini))
        Assert.Equal("", IniClass.GetIniSectionKey("B", "j", ini))
    End Sub
End Class
