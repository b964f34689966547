
Public Class StartTests

    ''' <summary>The start as My.Application does it: the main form is made and shown.</summary>
    Friend Shared Function StartMainForm() As obroTor.MainForm
        Dim frm As obroTor.MainForm = Ui.Run(Function()
                                                 Dim f As New obroTor.MainForm()
                                                 f.Show()
                                                 Return f
                                             End Function)
        Assert.True(Ui.WaitUntil(Function() Field(Of Boolean)(frm, "InitFinished")), "InitControls did not reach its end")
        Return frm
    End Function

    <Fact>
    Public Sub StartReachesInitFinishedWithTheDownloadTabAndItsGrid()
        Dim frm = StartMainForm()
        Try
            Ui.Run(Sub()
                       Assert.True(frm.rbtnDownload.Checked)
                       Dim grid = Field(Of tbDataGridView)(frm, "lstDownloaded")
                       Assert.Same(frm.pnlDownload, grid.Parent)
                       Assert.True(grid.Columns.Count > 0)
                       Assert.NotNull(frm.mNotifyIcon.Icon)
                       Assert.True(IO.Directory.Exists(Folder.ObroTorFolder))
                       Assert.StartsWith(Ui.Root, Folder.ObroTorFolder)
                   End Sub)
        Finally
            Ui.Run(Sub() frm.Dispose())
        End Try
    End Sub
End Class
