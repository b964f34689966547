Imports System.IO
Imports System.Threading
Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

''' <summary>The software list, the local packages and the connected devices.</summary>
Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    Friend WithEvents txtOutNum As System.Windows.Forms.TextBox
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox

    ''' <summary>Starts the local package reader and the device manager (part of InitControls).</summary>
    Private Sub InitSoftAndDevices()
        If _dicSoftDgvEX Is Nothing Then _dicSoftDgvEX = New Dictionary(Of String, tbDataGridViewEX)
        If _dicInstallHelper Is Nothing Then _dicInstallHelper = New Dictionary(Of String, iPhoneInstallHelper)
        If _dicPackage Is Nothing Then _dicPackage = New Dictionary(Of String, FileSharingPackageInfo)
        If m_dicSoftPackage Is Nothing Then m_dicSoftPackage = New Dictionary(Of String, FileSharingPackageInfo)
        If txtOutNum Is Nothing Then txtOutNum = New TextBox()
        If txtStatus Is Nothing Then txtStatus = New TextBox()
        iShortTextLen = btnSelectDeviceDownload.Width - 40
        ' The soft list's grid; the Soft tab shows its own one from its first visit on.
        dgvSoft = New tbDataGridViewEX(Language, "Software_List", Nothing, Nothing)
        ' Started once the form's handle is made (Mono makes InvokeRequired answer only then): the reader reports from its own thread.
        Me.BeginInvoke(New MethodInvoker(AddressOf InitializePackageReader))
        _deviceManager = New MobileDeviceManager()
        ' The window that goes stops following the devices.
        AddHandler Me.Disposed, Sub(s, e) _deviceManager.StopListen()
        DeviceManager_Connect(_deviceManager, EventArgs.Empty)
    End Sub

    ''' <summary>First visit of the Soft tab: the list shows the local packages.</summary>
    Private Sub InitGridView()
        dgvSoft = m_sftDLGridView
        dgvSoftMirror = m_sftDLGridView
        m_shownSoftList = m_sftDLGridView
        _softMenu = New ContextMenuStrip()
        _softMenu.Items.Add("Select all", Nothing, AddressOf btnSelectAll_Click)
        _softMenu.Items.Add("Invert selection", Nothing, AddressOf btnReverseSelect_Click)
        _softMenu.Items.Add("Install", Nothing, Sub(s, e) _AppList.StartToInstallApp(SelectedPackages(_AppList)))
        _softMenu.Items.Add("Delete", Nothing, Sub(s, e) DeleteSoftware(_AppList.SelectedRows.Cast(Of DataGridViewRow).ToList(), True))
        JoinSoftGrid(m_sftDLGridView)
        If m_downloadDevice IsNot Nothing AndAlso _dicInstallHelper.ContainsKey(m_downloadDevice.Identifier) Then
            m_sftDLGridView.SetInstallHelper(_dicInstallHelper(m_downloadDevice.Identifier))
        End If
        Dim dic As New Dictionary(Of String, FileSharingPackageInfo)
        Try
            For Each pkg As FileSharingPackageInfo In _PackageReader.Packages
                dic(pkg.PackagePath) = pkg
            Next
        Catch ex As Exception
        End Try
        m_sftDLGridView.SoftPackages = dic
        SelectAppList(m_sftDLGridView.Name)
        UpdateSoftNum(m_sftDLGridView, EventArgs.Empty)
    End Sub

    ''' <summary>The soft lists' menu: select all, invert, install and delete the shown list's chosen rows.</summary>
    Private _softMenu As ContextMenuStrip

    Private Sub JoinSoftGrid(grid As tbDataGridViewEX)
        grid.ContextMenuStrip = _softMenu
        AttachDataGridViewEvents(grid)
        AddHandler grid.DeleteItem, Sub(s, rows) DeleteSoftware(rows, True)
        AddHandler grid.RowsAdded, AddressOf UpdateSoftNum
        AddHandler grid.RowsRemoved, AddressOf UpdateSoftNum
    End Sub

    Private Function SelectedPackages(grid As DataGridView) As List(Of FileSharingPackageInfo)
        Dim list As New List(Of FileSharingPackageInfo)
        For Each row As DataGridViewRow In grid.Rows
            If row.Selected AndAlso row.Visible Then list.Add(CType(row.Tag, FileSharingPackageInfo))
        Next
        Return list
    End Function

    ''' <summary>"Software(N)" for the list of local packages while it is shown.</summary>
    Private Sub UpdateSoftNum(sender As Object, e As EventArgs)
        If sender Is dgvSoft AndAlso _AppList Is dgvSoft Then
            lblSoftNum.Text = String.Format("Software({0})", dgvSoft.Rows.Count)
        End If
    End Sub

    Private Sub RefreshSoftGrid(grid As tbDataGridViewEX)
        If grid Is Nothing Then Return
        If grid Is _AppList Then ShowCaseAppList(grid, tbSearch.Text.Trim)
        UpdateSoftNum(grid, EventArgs.Empty)
        grid.Invalidate()
    End Sub

    ''' <summary>Shows the current page and its parts of the status bar.</summary>
    Private Sub ResetDeviceStatus()
        ToggleMainPanel(MainPanelType.Applications)
        lblSoftNum.Visible = (m_state = PageState.Soft)
        lblClearDownloaded.Visible = (m_state = PageState.Download)
        btnInstall.Visible = (m_state = PageState.Soft OrElse m_state = PageState.Download)
        btnSelectDeviceDownload.Visible = btnInstall.Visible
    End Sub

    ''' <summary>Shows the list with the given name, or the list of local packages for "".</summary>
    Private Sub CloseGridView(name As String)
        If m_sftDLGridView Is Nothing Then Return
        If name.Length = 0 Then name = m_sftDLGridView.Name
        SelectAppList(name)
        m_shownSoftList = _AppList
        If _AppList Is m_sftDLGridView Then
            currentDeviceList = Nothing
            btnSelectDevice.Text = ""
            btnSelectDevice.tbIconImage = Nothing
            UpdateSoftNum(dgvSoft, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>Shows the soft list of a loaded device, or of this PC for "PC".</summary>
    Private Sub ShowFileSharingPage(id As String)
        If id = "PC" Then
            CloseGridView("")
        ElseIf _dicSoftDgvEX.ContainsKey(id) Then
            currentDeviceList = _dicSoftDgvEX(id)
            CloseGridView(id)
        End If
    End Sub

    Private Sub RemoveDeviceGridView(identifier As String)
        OnDeviceDisconnect(identifier)
    End Sub

    ''' <summary>Forgets a device that went: its list, and the soft list's installs onto it.</summary>
    Private Sub ClearDeviceInfo(device As iPhoneDevice)
        If currentDeviceList IsNot Nothing AndAlso currentDeviceList._Device IsNot Nothing AndAlso currentDeviceList._Device.Identifier = device.Identifier Then
            currentDeviceList = Nothing
            btnSelectDevice.Text = ""
            btnSelectDevice.tbIconImage = Nothing
        End If
        If m_sftDLGridView IsNot Nothing Then
            Dim helper As iPhoneInstallHelper = Nothing
            If m_downloadDevice IsNot Nothing AndAlso _dicInstallHelper.ContainsKey(m_downloadDevice.Identifier) Then helper = _dicInstallHelper(m_downloadDevice.Identifier)
            m_sftDLGridView.SetInstallHelper(helper)
        End If
    End Sub

    Private Sub ShowNoDevice()
        btnSelectDeviceDownload.Text = ""
        btnSelectDeviceDownload.tbIconImage = Nothing
        btnSelectDevice.Text = ""
        btnSelectDevice.tbIconImage = Nothing
        If m_sftDLGridView IsNot Nothing Then m_sftDLGridView.SetInstallHelper(Nothing)
    End Sub

    ''' <summary>Makes the (hidden) list of a device, which marks the packages installed on it.</summary>
    Private Sub LoadDeviceInfo(device As iPhoneDevice)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of iPhoneDevice)(AddressOf LoadDeviceInfo), device)
            Return
        End If
        picLoading.Visible = True
        Dim helper As iPhoneInstallHelper = Nothing
        _dicInstallHelper.TryGetValue(device.Identifier, helper)
        Dim grid As New tbDataGridViewEX(Language, device.Identifier, device, helper)
        grid.Visible = False
        pnlSoft.Controls.Add(grid)
        _dicSoftDgvEX(device.Identifier) = grid
        JoinSoftGrid(grid)
        currentDeviceList = grid
        dgvSoftMirror = grid
    End Sub

    ''' <summary>Shows the device list just loaded.</summary>
    Private Sub LoadPnlSoft()
        If Me.InvokeRequired Then
            Me.Invoke(New ThreadStart(AddressOf LoadPnlSoft))
            Return
        End If
        SelectAppList(currentDeviceList.Name)
        m_shownSoftList = currentDeviceList
        UpdateBtnSelectDeviceText()
        picLoading.Visible = False
    End Sub

    Private Sub LoadDeviceSoftware(identifier As String)
        For Each device As iPhoneDevice In _deviceManager.ConnectedDevices
            If device.Identifier = identifier Then GetiPhoneDeviceThread(device)
        Next
    End Sub

    ''' <summary>A device answering the list is in normal mode.</summary>
    Private Function GetDeviceMode(device As Object) As String
        Return "Normal"
    End Function

    ''' <summary>After asking, takes packages off the list, and deletes their files when that is chosen.</summary>
    Private Sub DeleteSoftware(rows As List(Of DataGridViewRow), isComplete As Boolean)
        If rows Is Nothing OrElse rows.Count = 0 Then Return
        Dim msg As New MessageForm(Language, MessageInfoType.OKCancel, String.Format("Delete {0} package(s) from the list?", rows.Count), True)
        msg.ShowDialog(Me)
        If msg.MessageInfoResult <> MessageInfoResult.OK Then Return
        Dim packages As New List(Of FileSharingPackageInfo)
        For Each row As DataGridViewRow In rows
            Dim pkg As FileSharingPackageInfo = CType(row.Tag, FileSharingPackageInfo)
            packages.Add(pkg)
            _PackageReader.RemovePackage(pkg)
            If isComplete AndAlso msg.IsDeleteFile Then
                Try
                    File.Delete(pkg.PackagePath)
                Catch ex As Exception
                    Common.Log(ex.ToString)
                End Try
            End If
        Next
        For Each grid As tbDataGridViewEX In _dicSoftDgvEX.Values
            grid.RemoveItemByPackageInfo(packages)
        Next
    End Sub

    ''' <summary>A download row's install button: install onto the download device, or stop.</summary>
    Private Sub UpdateStateChanged(state As InstallState, e As Object, item As Object)
        If m_downloadDevice Is Nothing OrElse Not _dicInstallHelper.ContainsKey(m_downloadDevice.Identifier) Then Return
        Dim helper As iPhoneInstallHelper = _dicInstallHelper(m_downloadDevice.Identifier)
        Dim pkg As FileSharingPackageInfo = PackageInfoReader.GetPackageInfo(CType(item, MultiThreadDownloadItem).ItemInfo.FilePath)
        Select Case state
            Case InstallState.Installing
                If pkg IsNot Nothing Then helper.StartToInstallApp(New List(Of FileSharingPackageInfo) From {pkg})
            Case InstallState.Waiting
                helper.RemoveAbandonApp(pkg)
            Case InstallState.Transfering
                helper.UploadCancle()
        End Select
    End Sub

    Private Sub OnDeleteItemCompleted(sender As Object, e As EventArgs)
        Dim grid As tbDataGridViewEX = CType(sender, tbDataGridViewEX)
        If grid Is dgvSoft Then
            For Each key As String In _dicPackage.Keys.ToList()
                If dgvSoft.FindRow(_dicPackage(key).PackagePath) Is Nothing Then _dicPackage.Remove(key)
            Next
            For Each pkgPath As String In m_dicSoftPackage.Keys.ToList()
                If dgvSoft.FindRow(pkgPath) Is Nothing Then m_dicSoftPackage.Remove(pkgPath)
            Next
        End If
        RefreshSoftGrid(grid)
    End Sub

    Private Sub OnInstallStateChanged(sender As Object, e As EventArgs)
        If Me.IsDisposed OrElse Not Me.IsHandleCreated Then Return
        Dim args As InstallStateChangedEventArgs = CType(e, InstallStateChangedEventArgs)
        Me.BeginInvoke(New Action(Sub() txtStatus.Text = String.Format("{0} {1} {2}%", args.Package.Name, CType(args.State, InstallState), args.Progress)))
    End Sub

    Private Sub OnInstallFinished(sender As Object, e As EventArgs)
        If Me.IsDisposed OrElse Not Me.IsHandleCreated Then Return
        Me.BeginInvoke(New Action(Sub()
                                      txtStatus.Text = "Finished."
                                      If currentDeviceList IsNot Nothing AndAlso currentDeviceList Is _AppList Then UpdateBtnSelectDeviceText()
                                  End Sub))
    End Sub

End Class
