Imports System.IO
Imports System.Reflection

''' <summary>The download list's jobs, done from the main window as a user does them.</summary>
Public Class DownloadJobTests
    Implements IDisposable

    Private ReadOnly srv As New DownloadServer()
    Private ReadOnly frm As obroTor.MainForm
    Private ReadOnly grid As tbDataGridView

    Public Sub New()
        IniClass.SetIniSectionKey("Setting", "Form", "0", Folder.ConfigIniFile)
        frm = StartTests.StartMainForm()
        grid = Field(Of tbDataGridView)(frm, "lstDownloaded")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Ui.Run(Function() Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is MessageForm OrElse TypeOf x Is NewTaskForm OrElse TypeOf x Is DownloadNotifyForm).ToList())
            Ui.Run(Sub() f.Close())
        Next
        Ui.Run(Sub()
                   frm._DownManage.AppExist()
                   frm.Dispose()
               End Sub)
        srv.Dispose()
    End Sub

    Private Function Row(url As String) As DataGridViewRow
        Return Ui.Run(Function() grid.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) CType(r.Tag, MultiThreadDownloadItem).ItemInfo.Url = url))
    End Function

    Private Function State(url As String) As Status
        Return Ui.Run(Function() CType(Row(url).Cells("m_cImageStyle"), tbDataGridViewImageCellEX).tbImageStyle)
    End Function

    Private Function Item(url As String) As MultiThreadDownloadItem
        Return CType(Row(url).Tag, MultiThreadDownloadItem)
    End Function

    Private Function WaitState(url As String, s As Status) As Boolean
        Return Ui.WaitUntil(Function() Row(url) IsNot Nothing AndAlso State(url) = s)
    End Function

    ''' <summary>Does a click whose handler shows a modal dialog, and returns that dialog once open.</summary>
    Private Function ClickTo(Of T As Form)(click As Action) As T
        Ui.Run(Sub() frm.BeginInvoke(click))
        Dim found As T = Nothing
        Assert.True(Ui.WaitUntil(Function()
                                     found = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                     Return found IsNot Nothing
                                 End Function), GetType(T).Name & " did not open")
        Return found
    End Function


    Private Sub Select1(url As String)
        Ui.Run(Sub()
                   grid.ClearSelection()
                   Row(url).Selected = True
               End Sub)
    End Sub

    Private Sub Menu(itemClick As Action)
        Ui.Run(Sub()
                   frm.menuDownload.Show(grid, New Point(5, 5))
                   itemClick()
                   frm.menuDownload.Close()
               End Sub)
    End Sub

    Private Sub Cell(name As String, url As String, Optional method As String = "OnCellContentClick")
        Ui.Run(Sub()
                   Dim e As New DataGridViewCellEventArgs(grid.Columns(name).Index, Row(url).Index)
                   GetType(DataGridView).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {e})
               End Sub)
    End Sub

    Private Function AddByDialog(url As String, Optional name As String = "") As String
        Dim dlg = ClickTo(Of NewTaskForm)(Sub() Click(frm.btnNewTask))
        Ui.Run(Sub()
                   dlg.txtUrl.Text = url
                   dlg.txtName.Text = name
                   dlg.btnOK.PerformClick()
               End Sub)
        Assert.True(Ui.WaitUntil(Function() Row(url) IsNot Nothing))
        Return url
    End Function

    <Fact>
    Public Sub NewTaskDialogAddsARowWithLiveProgressAndTheFile()
        srv.Delay = 40
        Dim url = srv.Add("new.bin", 3000000)
        Dim dlg = ClickTo(Of NewTaskForm)(Sub() Click(frm.btnNewTaskCenter))
        Ui.Run(Sub() dlg.btnOK.PerformClick())
        Assert.True(Ui.Run(Function() dlg.Visible AndAlso dlg.lblTip.Text.Length > 0), "an empty address must be refused")
        Ui.Run(Sub() dlg.txtUrl.Text = url)
        Ui.Run(Sub() dlg.btnOK.PerformClick())
        Assert.True(Ui.WaitUntil(Function() Row(url) IsNot Nothing))
        Assert.True(Ui.WaitUntil(Function()
                                     Dim c = CType(Row(url).Cells("m_cStatus"), tbDataGridViewStatusCell)
                                     Return c.tbProgressValue > 0 AndAlso c.tbSpeed.EndsWith("/S") AndAlso c.tbLeftTime.Length > 0
                                 End Function), "no live progress: " & Ui.Run(Function()
                                                                                  Dim c = CType(Row(url).Cells("m_cStatus"), tbDataGridViewStatusCell)
                                                                                  Return c.tbProgressValue & "|" & c.tbSpeed & "|" & c.tbLeftTime & "|" & c.tbText & "|" & State(url).ToString() & "|" & Item(url).ItemInfo.Status.ToString() & "|" & Item(url).ItemInfo.ReceiveSize
                                                                              End Function))
        Assert.True(WaitState(url, Status.Complete))
        Assert.Equal(srv.Files("new.bin"), File.ReadAllBytes(Item(url).ItemInfo.FilePath))
        Assert.StartsWith(IniSettingCommon.GetDownloadSoftFolder(), Item(url).ItemInfo.FilePath)
        Assert.True(Ui.Run(Function() grid.Visible AndAlso Not frm.btnNewTaskCenter.Visible))
    End Sub

    <Fact>
    Public Sub LinkArgumentAndPrefilledDialogAddTasks()
        Dim url = srv.Add("arg.bin", 20000)
        Ui.Run(Sub() frm.ProcessAutoInstallArgs("obrotor://download?path=" & Uri.EscapeDataString(url), False, False, True))
        Assert.True(WaitState(url, Status.Complete))

        Dim url2 = srv.Add("pre.bin", 20000)
        Dim dlg = Ui.Run(Function()
                             Dim d As New NewTaskForm(frm.Language, frm._DownManage, True, False, False, url2, "named.bin", "")
                             d.Show()
                             Return d
                         End Function)
        Ui.Run(Sub() dlg.btnOK.PerformClick())
        Assert.True(WaitState(url2, Status.Complete))
        Assert.Equal("named.bin", Path.GetFileName(Item(url2).ItemInfo.FilePath))
    End Sub

    <Fact>
    Public Sub ContextMenuStopsStartsOpensSelectsAndDeletes()
        srv.Delay = 40
        Dim url = AddByDialog(srv.Add("menu.bin", 3000000))
        Assert.True(WaitState(url, Status.Download))
        Select1(url)
        Menu(Sub() Assert.True(frm.menuItemStop.Enabled AndAlso Not frm.menuItemStart.Enabled))
        Menu(Sub() frm.menuItemStop.PerformClick())
        Assert.True(WaitState(url, Status.Pause))
        Menu(Sub() Assert.True(frm.menuItemStart.Enabled))
        srv.Delay = 0
        Menu(Sub() frm.menuItemStart.PerformClick())
        Assert.True(WaitState(url, Status.Complete))

        Menu(Sub() frm.menuItemOpen.PerformClick())
        Assert.Null(Ui.Run(Function() Application.OpenForms.OfType(Of MessageForm)().FirstOrDefault()))

        Dim other = AddByDialog(srv.Add("menu2.bin", 1000))
        Assert.True(WaitState(other, Status.Complete))
        Menu(Sub() frm.menuItemSelectAll.PerformClick())
        Assert.Equal(Ui.Run(Function() grid.Rows.Count), Ui.Run(Function() grid.SelectedRows.Count))

        ' Delete without the file, then with it.
        Dim file1 = Item(url).ItemInfo.FilePath, file2 = Item(other).ItemInfo.FilePath
        Select1(url)
        Dim ask = ClickTo(Of MessageForm)(Sub() frm.menuItemDeleteTask.PerformClick())
        Ui.Run(Sub() ask.btnOK.PerformClick())
        Assert.True(Ui.WaitUntil(Function() Row(url) Is Nothing))
        Assert.True(File.Exists(file1))
        Select1(other)
        ask = ClickTo(Of MessageForm)(Sub() frm.menuItemDeleteTask.PerformClick())
        Ui.Run(Sub()
                   ask.chkDeleteFile.Checked = True
                   ask.btnOK.PerformClick()
               End Sub)
        Assert.True(Ui.WaitUntil(Function() Row(other) Is Nothing))
        Assert.False(File.Exists(file2))
    End Sub

    <Fact>
    Public Sub RowButtonPausesAndGoesOnAndDoubleClickOpens()
        srv.Delay = 40
        Dim url = AddByDialog(srv.Add("row.bin", 3000000))
        Assert.True(WaitState(url, Status.Download))
        Cell("m_cButton", url)
        Assert.True(WaitState(url, Status.Pause))
        Assert.Equal(ButtonState.Start, Ui.Run(Function() CType(Row(url).Cells("m_cButton"), tbDataGridViewButtonCellEX).tbButtonState))
        srv.Delay = 0
        Cell("m_cButton", url)
        Assert.True(WaitState(url, Status.Complete))
        Cell("m_cImageStyle", url, "OnCellDoubleClick")
        Assert.Null(Ui.Run(Function() Application.OpenForms.OfType(Of MessageForm)().FirstOrDefault()))
    End Sub

    <Fact>
    Public Sub ClickOnARowsNameSelectsTheRow()
        Dim url = AddByDialog(srv.Add("click.bin", 3000))
        Assert.True(WaitState(url, Status.Complete))
        Ui.Run(Sub()
                   grid.ClearSelection()
                   Dim r = grid.GetCellDisplayRectangle(grid.Columns("m_cImageStyle").Index, Row(url).Index, False)
                   Dim at As New IntPtr((r.Y + r.Height \ 2) << 16 Or (r.X + r.Width \ 2))
                   For Each msg As Integer In {&H201, &H202}   ' the left button down and up, as the window system sends them
                       GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {Message.Create(grid.Handle, msg, New IntPtr(1), at)})
                   Next
               End Sub)
        Assert.True(Ui.Run(Function() grid.SelectedRows.Count = 1 AndAlso Row(url).Selected))
    End Sub

    <Fact>
    Public Sub FailedRowRestartsFromItsButton()
        Dim url = AddByDialog(srv.Prefix & "later.bin")
        Assert.True(WaitState(url, Status.Fail))
        Assert.Equal(ButtonState.ReStart, Ui.Run(Function() CType(Row(url).Cells("m_cButton"), tbDataGridViewButtonCellEX).tbButtonState))
        srv.Add("later.bin", 3000)
        Cell("m_cButton", url)
        Assert.True(WaitState(url, Status.Complete))
    End Sub

    <Fact>
    Public Sub ClearFinishedAsksAndTakesOnlyFinishedRows()
        Dim done = AddByDialog(srv.Add("clear.bin", 3000))
        Assert.True(WaitState(done, Status.Complete))
        Dim failed = AddByDialog(srv.Prefix & "clear-missing.bin")
        Assert.True(WaitState(failed, Status.Fail))
        Dim click As Action = Sub() Ui.Click(frm.lblClearDownloaded)
        Dim ask = ClickTo(Of MessageForm)(click)
        Ui.Run(Sub() ask.btnCancel.PerformClick())
        Assert.NotNull(Row(done))
        ask = ClickTo(Of MessageForm)(click)
        Ui.Run(Sub() ask.btnOK.PerformClick())
        Assert.True(Ui.WaitUntil(Function() Row(done) Is Nothing))
        Assert.NotNull(Row(failed))
        Assert.True(File.Exists(Path.Combine(IniSettingCommon.GetDownloadSoftFolder(), "clear.bin")))
    End Sub

    <Fact>
    Public Sub SameAddressAgainAsksAndRedownloadsOnYes()
        Dim url = AddByDialog(srv.Add("twice.bin", 3000))
        Assert.True(WaitState(url, Status.Complete))
        Dim dlg = ClickTo(Of NewTaskForm)(Sub() Click(frm.btnNewTask))
        Ui.Run(Sub() dlg.txtUrl.Text = url)
        Dim ask = ClickTo(Of MessageForm)(Sub() dlg.btnOK.PerformClick())
        ' A finished task offers no redownload.
        Assert.False(Ui.Run(Function() ask.btnYes.Enabled))
        Ui.Run(Sub() ask.btnCancel.PerformClick())
        Assert.Equal(1, Ui.Run(Function() grid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) CType(r.Tag, MultiThreadDownloadItem).ItemInfo.Url = url)))

        ' A running one is stopped and fetched again from the start.
        srv.Delay = 40
        Dim slow = AddByDialog(srv.Add("twice-slow.bin", 3000000))
        Assert.True(WaitState(slow, Status.Download))
        srv.Delay = 0
        dlg = ClickTo(Of NewTaskForm)(Sub() Click(frm.btnNewTask))
        Ui.Run(Sub() dlg.txtUrl.Text = slow)
        ask = ClickTo(Of MessageForm)(Sub() dlg.btnOK.PerformClick())
        Ui.Run(Sub() ask.btnYes.PerformClick())
        Assert.True(WaitState(slow, Status.Complete))
        Assert.Equal(srv.Files("twice-slow.bin"), File.ReadAllBytes(Item(slow).ItemInfo.FilePath))
    End Sub

    <Fact>
    Public Sub FinishedDownloadNotifiesWhenTheSettingSaysSo()
        IniClass.SetIniSectionKey("Setting", "Form", "1", Folder.ConfigIniFile)
        IniClass.SetIniSectionKey("Setting", "Sound", "1", Folder.ConfigIniFile)
        Dim url = AddByDialog(srv.Add("notify.bin", 3000))
        Dim note As DownloadNotifyForm = Nothing
        Assert.True(Ui.WaitUntil(Function()
                                     note = Application.OpenForms.OfType(Of DownloadNotifyForm)().FirstOrDefault()
                                     Return note IsNot Nothing
                                 End Function))
        Assert.Equal("notify.bin", Ui.Run(Function() note.lblName.Text))
        Ui.Run(Sub() note.Close())
        Assert.True(WaitState(url, Status.Complete))

        IniClass.SetIniSectionKey("Setting", "Form", "0", Folder.ConfigIniFile)
        Dim quiet = AddByDialog(srv.Add("quiet.bin", 3000))
        Assert.True(WaitState(quiet, Status.Complete))
        Assert.Null(Ui.Run(Function() Application.OpenForms.OfType(Of DownloadNotifyForm)().FirstOrDefault()))
        Assert.True(Ui.Run(Function() Not frm.IsDisposed))
    End Sub
End Class
