' Switches the main window between its pages and keeps them in step with device connections. Each
' page radio button records the current page in m_state, loads that page's content on its first
' visit behind a flag, and then calls ResetDeviceStatus. Device connection events are pumped until
' the window has a handle and then run on the UI thread by DoDeviceConnectionChanged. That method
' updates the per-device install helpers, the download device button, the file-sharing view and
' the jailbreak page, using the shared fields m_downloadDevice and m_fileSharingDevice.
Imports Welmero
Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class MainForm
    Inherits tbBaseGuiForm

#Region "属性"

#Region "Form"
    ''' <summary>
    ''' Current page, set by each radio handler; ShowMainForm refreshes only when it is Download or
    ''' Soft.
    ''' </summary>
    Private m_state As PageState

    ''' <summary>
    ''' Created on the first Soft page visit and Nothing before that, so DoDeviceConnectionChanged
    ''' hands it a new install helper only once it exists.
    ''' </summary>
    Private m_sftDLGridView As tbDataGridViewEX

    ''' <summary>
    ''' Guards the one-time creation of the soft grid and also gates the disconnect check on
    ''' m_shownSoftList.
    ''' </summary>
    Private m_loadSoftData As Boolean

    ''' <summary>
    ''' Its Name is compared with a disconnecting device's Identifier, and it is read only while
    ''' m_loadSoftData is True.
    ''' </summary>
    Private m_shownSoftList As tbDataGridViewEX

    ''' <summary>
    ''' Size that ShowMainForm gives back to the window when restoring it.
    ''' </summary>
    Private m_sizMainFormSize As System.Drawing.Size    '主窗口的大小
    ''' <summary>
    ''' ShowMainForm restores the window only while this is True.
    ''' </summary>
    Private m_isFormReady As Boolean

#End Region

#Region "软件下载"
    ''' <summary>
    ''' Device shown on the download selector button: the first device to connect fills it when
    ''' empty, and it is cleared when that device disconnects.
    ''' </summary>
    Private m_downloadDevice As iPhoneDevice
    Private m_loadDownloadData As Boolean
#End Region

#Region "软件备份"
    ''' <summary>
    ''' Device shown on the file-sharing page; while it is Nothing, each newly connected device is
    ''' shown there.
    ''' </summary>
    Private m_fileSharingDevice As iPhoneDevice
    ''' <summary>
    ''' False until the file-sharing page has been visited once.
    ''' </summary>
    Private m_isSelectBackUp As Boolean
#End Region

#Region "越狱"
    ''' <summary>
    ''' Each flag makes its web page load only on the first visit; m_isLoadJailbreak also gates
    ''' UpdateJailbreakPage.
    ''' </summary>
    Private m_isLoadJailbreak As Boolean
    Private m_isLoadFeature As Boolean
#End Region
#End Region

#Region "方法"

#Region "事件"
    ''' <summary>
    ''' The handler acts only for the button that became checked, so the CheckedChanged raised by
    ''' the button being unchecked is ignored.
    ''' </summary>
    Private Sub rbtnSoft_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnSoft.CheckedChanged
        Dim radio As tbRadioButton = CType(sender, tbRadioButton)

        If radio.Checked Then
            m_state = PageState.Soft
            If Not m_loadSoftData Then
                ' The flag is set before the grid is built, so the grid is created, added to the
                ' panel and registered under its fixed key only once.
                m_loadSoftData = True
                m_sftDLGridView = New tbDataGridViewEX(Language, "Software_List", Nothing, Nothing)
                pnlSoft.Controls.Add(m_sftDLGridView)

                _dicSoftDgvEX.Add("m_sftDLGridView", m_sftDLGridView)
                InitGridView()
            End If
            ResetDeviceStatus()
        End If
    End Sub

    Private Sub rbtnDownload_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnDownload.CheckedChanged
        Dim radio As tbRadioButton = CType(sender, tbRadioButton)

        If radio.Checked Then
            m_state = PageState.Download
            ' LoadDownloadData runs on each selection of the Download page while
            ' m_loadDownloadData is False.
            If Not m_loadDownloadData Then
                LoadDownloadData()
            End If
            ResetDeviceStatus()
        End If
    End Sub

    Private Sub rbtnJailbreak_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnJailbreak.CheckedChanged
        If Not m_isLoadJailbreak Then
            m_isLoadJailbreak = True
            LoadJailbreakData()
        End If
        m_state = PageState.Jailbreak
        ResetDeviceStatus()
    End Sub

    Private Sub rbtnFileSharing_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnFileSharing.CheckedChanged
        Dim radio As tbRadioButton = CType(sender, tbRadioButton)

        If Not radio.Checked Then
            Return
        End If
        m_state = PageState.FileSharing
        ResetDeviceStatus()

        ' The first visit shows the first connected device, or the no-device note when there is none.
        ' Later visits re-show whichever device was last selected, if any.
        If Not m_isSelectBackUp Then
            m_isSelectBackUp = True
            If _deviceManager.ConnectedDevices.Count > 0 Then
                ShowFileSharingByDevice(_deviceManager.ConnectedDevices(0))
            Else
                ShowFileSharing(False)
            End If
        Else
            If m_fileSharingDevice IsNot Nothing Then
                ShowFileSharingByDevice(m_fileSharingDevice)
            End If
        End If
    End Sub

    Private Sub rbtnRecommend_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbtnRecommend.CheckedChanged
        If Not m_isLoadFeature Then
            m_isLoadFeature = True
            ' Navigation happens only on the first selection of this page.
            wbsRecommend.Navigate("")
        End If
        m_state = PageState.Feature
        ResetDeviceStatus()
    End Sub

    Private Sub ClearAboutLeaveImage(ByVal sender As Object, ByVal e As EventArgs) Handles btntbLiteAbout.MouseEnter
        ' The leave image is dropped while the pointer is over the button and put back by
        ' SetAboutLeaveImage on leave.
        btntbLiteAbout.tbImageMouseLeave = Nothing
    End Sub

    Private Sub SetAboutLeaveImage(ByVal sender As Object, ByVal e As EventArgs) Handles btntbLiteAbout.MouseLeave
        btntbLiteAbout.tbImageMouseLeave = My.Resources.logo_aperture
    End Sub

    Private Sub CloseMainForm(ByVal sender As Object, ByVal e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs for the tray menu item and for a double-click on the notify icon.
    ''' </summary>
    Private Sub ShowMainForm(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemShowMain.Click, mNotifyIcon.MouseDoubleClick
        ' A hidden or minimised window is brought back. m_isFormReady is cleared while the window
        ' is restored, so a nested call from DoEvents below skips the restore instead of starting
        ' it again.
        If m_isFormReady AndAlso (Me.WindowState = FormWindowState.Minimized OrElse Not Me.Visible) Then
            ' A minimised window reports the location (-32000, -32000), so it is always restored;
            ' a visible window is also restored when its size is not exactly 600 by 559.
            If Me.Location = New Point(-32000, -32000) OrElse Me.Size.Width <> 600 OrElse Me.Size.Height <> 559 Then
                m_isFormReady = False
                ' Going through Minimized makes the switch to Normal a real state change even when
                ' WindowState already reads Normal, as it can for a hidden window.
                Me.WindowState = FormWindowState.Minimized
                Me.WindowState = FormWindowState.Normal
                Me.Size = m_sizMainFormSize
                Me.CenterToScreen()
                Me.Show()
                Me.Activate()
                Application.DoEvents()
                m_isFormReady = True
            End If
        End If

        ' Runs whether or not a restore happened, so each call refreshes the Download or Soft
        ' page.
        If m_state = PageState.Download OrElse m_state = PageState.Soft Then
            RefreshPage(m_state)
        End If
    End Sub

    Private Sub OnDeviceConnectionChanged(ByVal sender As Object, ByVal e As ConnectionChangedEventArgs)
        ' Invoke needs a window handle, so messages are pumped until the form has one; without
        ' this, an event arriving before the form is shown would throw. Mono marks the handle's
        ' thread only after the handle exists: until then Invoke would run here, off the UI thread
        ' (the UI thread itself, which runs the message loop, goes straight on).
        Do While Not Me.IsHandleCreated OrElse (Not Me.InvokeRequired AndAlso Not Application.MessageLoop)
            Application.DoEvents()
        Loop
        ' Invoke is synchronous, so this returns only after DoDeviceConnectionChanged has finished
        ' on the UI thread.
        Me.Invoke(New DeviceConnectionChangedHandler(AddressOf DoDeviceConnectionChanged), New Object() {sender, e})
    End Sub

    Private Sub DoDeviceConnectionChanged(ByVal sender As Object, ByVal e As ConnectionChangedEventArgs)
        Dim helper As iPhoneInstallHelper
        Dim strIdentifier As String

        If e.Action = DeviceAction.Connected Then
            Try
                Common.Log("" & e.Device.DeviceName)
                UpdateJailbreakPage()
                ' One helper is kept per device Identifier; a repeated Connected event for the
                ' same device keeps the existing helper.
                If Not _dicInstallHelper.ContainsKey(e.Device.Identifier) Then
                    helper = New iPhoneInstallHelper(e.Device)
                    AttachInstallHelperEvents(helper)
                    _dicInstallHelper.Add(e.Device.Identifier, helper)
                    If m_sftDLGridView IsNot Nothing Then
                        m_sftDLGridView.SetInstallHelper(helper)
                    End If
                End If

                ' Only the first connected device fills the download button; later devices leave
                ' it unchanged.
                If m_downloadDevice Is Nothing Then
                    btnSelectDeviceDownload.tbButtonText = GetDeviceShortName(e.Device.DeviceName, btnSelectDeviceDownload.Font)
                    btnSelectDeviceDownload.tbIconImage = GetDeviceIcon(e.Device)
                    m_downloadDevice = e.Device
                End If

                ' The more-devices arrow is shown only when two or more devices are connected;
                ' with a count of zero it is left as it was.
                If _deviceManager.ConnectedDevices.Count = 1 Then
                    btnSelectDeviceDownload.tbIconMore = False
                ElseIf _deviceManager.ConnectedDevices.Count > 1 Then
                    btnSelectDeviceDownload.tbIconMore = True
                End If

                ' The file-sharing view switches to the new device only when it is showing none.
                If m_fileSharingDevice Is Nothing Then
                    ShowFileSharingByDevice(e.Device)
                End If
                SetMainBalloonTipText(String.Format(Language.GetString(""), e.Device.DeviceName), 0)
            Catch ex As Exception
                ' Errors are logged and uploaded but not rethrown, so the frmFile notification
                ' below still runs.
                Common.Log(ex.ToString())
                HtmlHelper.UploadBugLog(CType(12, HtmlHelper.ErrorType), ex.ToString(), "")
            End Try

        ElseIf e.Action = DeviceAction.Disconnected Then
            Try
                Common.Log("" & e.Device.DeviceName)
                If _dicInstallHelper.ContainsKey(e.Device.Identifier) Then
                    _dicInstallHelper.Remove(e.Device.Identifier)
                End If
                If m_loadSoftData Then
                    If m_shownSoftList.Name = e.Device.Identifier Then
                        CloseGridView("")
                    End If
                End If
                RemoveDeviceGridView(e.Device.Identifier)

                ' When the download device leaves, the arrow ends up False only if exactly one
                ' device is counted now; for example, a count of 0 or 2 leaves it True.
                If m_downloadDevice IsNot Nothing AndAlso m_downloadDevice.Identifier = e.Device.Identifier Then
                    btnSelectDeviceDownload.tbIconMore = True
                    If _deviceManager.ConnectedDevices.Count = 1 Then
                        btnSelectDeviceDownload.tbIconMore = False
                    End If
                    btnSelectDeviceDownload.tbButtonText = ""
                    btnSelectDeviceDownload.tbIconImage = Nothing
                    m_downloadDevice = Nothing
                ElseIf _deviceManager.ConnectedDevices.Count = 1 Then
                    btnSelectDeviceDownload.tbIconMore = False
                End If

                ClearDeviceInfo(e.Device)
                strIdentifier = ""
                If m_fileSharingDevice IsNot Nothing Then
                    strIdentifier = m_fileSharingDevice.Identifier
                End If
                ' If the departing device was the one shown in file sharing, the view moves to the
                ' first remaining device, or clears m_fileSharingDevice and shows the empty view.
                If e.Device.Identifier = strIdentifier Then
                    If _deviceManager.ConnectedDevices.Count > 0 Then
                        ShowFileSharingByDevice(_deviceManager.ConnectedDevices(0))
                    Else
                        m_fileSharingDevice = Nothing
                        ShowFileSharing(False)
                    End If
                End If

                If _deviceManager.ConnectedDevices.Count = 0 Then
                    ShowNoDevice()
                End If
            Catch ex As Exception
                Common.Log(ex.ToString())
                HtmlHelper.UploadBugLog(CType(15, HtmlHelper.ErrorType), ex.ToString(), "")
            End Try
        End If

        Try
            ' Every frmFile on the file-sharing panel receives each event, connect or disconnect;
            ' its exceptions are swallowed here.
            For Each ctl As Control In pnlFileSharing.Controls
                If TypeOf ctl Is frmFile Then
                    CType(ctl, frmFile).OnDeviceConnected(sender, e)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "函数"
    ''' <summary>
    ''' Reloads the jailbreak page only after its first visit; with exactly one device the URL is
    ''' formatted from that device's ProductType and ProductVersion, otherwise the unformatted URL
    ''' is used.
    ''' </summary>
    Private Sub UpdateJailbreakPage()
        Dim strUrl As String

        If m_isLoadJailbreak Then
            strUrl = ""
            If _deviceManager.ConnectedDevices.Count = 1 Then
                strUrl = String.Format("", _deviceManager.ConnectedDevices(0).ProductType, _deviceManager.ConnectedDevices(0).ProductVersion)
            End If
            wbsJailbreak.Navigate(strUrl)
        End If
    End Sub

    ''' <summary>
    ''' Builds a read-only, unsortable button column with the same alignment for its header and
    ''' cells; the column fills the spare width only when isAutoFill is True.
    ''' </summary>
    Public Shared Function CreateButtonColumn(ByVal strName As String, ByVal strText As String, ByVal width As Integer, Optional ByVal isVisible As Boolean = True, Optional ByVal isAutoFill As Boolean = False, Optional ByVal alignement As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleCenter, Optional ByVal resizable As DataGridViewTriState = DataGridViewTriState.NotSet) As tbDataGridViewButtonColumnEX
        Dim column As New tbDataGridViewButtonColumnEX()

        column.HeaderText = strText
        column.Name = strName
        column.Width = width
        column.ReadOnly = True
        column.SortMode = DataGridViewColumnSortMode.NotSortable
        column.Visible = isVisible
        column.HeaderCell.Style.Alignment = alignement
        column.DefaultCellStyle.Alignment = alignement
        column.Resizable = resizable
        column.DefaultCellStyle.Font = GuiHelper.CreateFont("", 9.0F, FontStyle.Regular)
        If isAutoFill Then
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End If

        Return column
    End Function
#End Region

#End Region

End Class
