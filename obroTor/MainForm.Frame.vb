Imports System.ComponentModel
Imports Welmero.Components
Imports Welmero.CoreFoundation

''' <summary>The main window's frame, tray icon and menus, and the background checks they start.</summary>
Partial Public Class MainForm
    Inherits tbBaseGuiForm

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        m_sizMainFormSize = Me.Size
        m_isFormReady = True
        ' The core module's update check runs once, in the background, after the start.
        If Not bgwAnalyseAppSite.IsBusy Then
            bgwAnalyseAppSite.RunWorkerAsync()
        End If
    End Sub

    Private Sub btn_minimize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_minimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub btnMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMenu.Click
        menuSet.Show(btnMenu, New Point(0, btnMenu.Height))
    End Sub

    ''' <summary>Ends the program without the close prompt.</summary>
    Private Sub menuItemExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemExit.Click
        _IsClose = True
        mNotifyIcon.Visible = False
        Me.Close()
    End Sub

    Private Sub menuItemAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btntbLiteAbout.Click, menuItemAbout.Click, menuItemAbout2.Click
        ShowAboutForm()
    End Sub

    Private Sub menuItemUpgrade_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemUpgrade.Click, menuItemUpgrade2.Click
        If bgwCheckUpdate.IsBusy Then
            Return
        End If
        _CheckUpgrade = True
        m_index = 1
        tmrUpgrade.Start()
        bgwCheckUpdate.RunWorkerAsync(True)
    End Sub

    Private Sub menuItemWeibo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemWeibo.Click, menuItemWeibo2.Click
        Common.OpenExplorer(WebUrl.Weibo)
    End Sub

    Private Sub menuItemBBS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemBBS.Click, menuItemBBS2.Click
        Common.OpenExplorer(WebUrl.BBS)
    End Sub

    Private Sub menuItemLite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemLite.Click
        Common.OpenExplorer(WebUrl.Lite)
    End Sub

    Private Sub menuItemWelmero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemWelmero.Click
        Common.OpenExplorer(WebUrl.Welmero)
    End Sub

    Private Sub OpenWebUrl(url As String, isFormAtStartup As Boolean)
        Common.OpenExplorer(url)
    End Sub

    Private Sub bgwAnalyseAppSite_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bgwAnalyseAppSite.DoWork
        e.Result = CoreDownloadHelper.Instance().ExistNewVersion()
    End Sub

    Private Sub tmrSendData_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrSendData.Tick
        If Not bgwSendData.IsBusy Then
            bgwSendData.RunWorkerAsync()
        End If
    End Sub

    Private Sub bgwSendData_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bgwSendData.DoWork
        If bgwSendData.CancellationPending Then
            e.Cancel = True
            Return
        End If
        autoCheckNewSoftInstall()
    End Sub

    Private Sub LoadJailbreakData()
        UpdateJailbreakPage()
    End Sub

    ''' <summary>Refreshes the list of the page shown again.</summary>
    Private Sub RefreshPage(state As PageState)
        If state = PageState.Download Then
            pnlDownload.Refresh()
        ElseIf state = PageState.Soft AndAlso m_sftDLGridView IsNot Nothing Then
            RefreshSoftGrid(m_sftDLGridView)
        End If
    End Sub

    ''' <summary>No mobile client of the program is known to this build, so none is offered.</summary>
    Private Function CheckMobileClientUpgrade() As Boolean
        Return False
    End Function

    ''' <summary>The program the update replaces: this one.</summary>
    Private Function GetParentProcess() As Object
        Return Application.ExecutablePath
    End Function

    Private Function IsWinxp(frm As Form) As Boolean
        Dim os As OperatingSystem = Environment.OSVersion
        Return os.Platform = PlatformID.Win32NT AndAlso os.Version.Major = 5 AndAlso os.Version.Minor >= 1
    End Function
End Class
