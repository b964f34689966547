' Keeps the main form's software-package grid and device switcher up to date. Packages reported by
' a reader are collected into a dictionary keyed by package path; on completion that dictionary is
' bound to the grid and the count label is refreshed. A drop-down menu lets the user switch the
' file-sharing view between the local PC and connected iPhone devices. Choosing a device that has
' no page yet starts a background thread to load its details and applications. Callbacks that can
' arrive on worker threads re-enter through Invoke before they touch controls or shared fields.
Imports Welmero.CoreFoundation
Imports Welmero.Components
Imports Welmero.Device
Imports System.Threading
Partial Public Class MainForm
    Inherits tbBaseGuiForm

    ''' <summary>
    ''' Only one device-loading thread is tracked, so starting a new load aborts any previous one
    ''' that has not stopped.
    ''' </summary>
    Private iPhoneDeviceThread As Thread


#Region "Method to check InvokeRequired before calling the method"

#Region "Private fields"
    Private dgvSoft As tbDataGridViewEX
    Private dgvSoftMirror As tbDataGridViewEX
    ''' <summary>
    ''' Keyed by PackagePath and created lazily by the first progress callback, so it stays Nothing
    ''' if no package is ever reported.
    ''' </summary>
    Private m_dicSoftPackage As Dictionary(Of String, FileSharingPackageInfo)
    ''' <summary>
    ''' Keyed by device identifier, the same value used as the Name of that device's page in
    ''' pnlSoft.
    ''' </summary>
    Private m_dicTabs As Dictionary(Of String, frmFile)
    ''' <summary>
    ''' Cleared when a device load starts and set again only if every step succeeds, so it stays
    ''' False after an exception.
    ''' </summary>
    Private _isLoadFileSharingInfoFinished As Boolean
#End Region

    ''' <summary>
    ''' Removes the device's dictionary entry, then closes the pnlSoft control whose Name matches
    ''' the identifier; the control is taken out of the panel before Close. Any exception is logged
    ''' rather than rethrown.
    ''' </summary>
    Private Sub RemoveTab(ByVal device As iPhoneDevice)
        Try
            If m_dicTabs.ContainsKey(device.Identifier) Then
                m_dicTabs.Remove(device.Identifier)
            End If
            Dim ctrlRemove As Control = Nothing
            For Each ctrl As Control In Me.pnlSoft.Controls
                If ctrl.Name = device.Identifier Then
                    ctrlRemove = ctrl
                    Exit For
                End If
            Next
            If ctrlRemove IsNot Nothing Then
                Me.pnlSoft.Controls.Remove(ctrlRemove)
                CType(ctrlRemove, Form).Close()
            End If
        Catch ex As Exception
            Common.LogException(ex.ToString)
        End Try

    End Sub
    Private Sub Package_Load()
        If _PackageReader Is Nothing Then Return
        _PackageReader.Load(True)
    End Sub

    Private Sub OnFileSharingProgress(ByVal package As FileSharingPackageInfo, ByVal index As Integer, ByVal count As Integer)
        ' Reader callbacks may arrive on a worker thread; re-entering through Invoke keeps every
        ' change to picLoading and the dictionary on the UI thread.
        If Me.InvokeRequired Then
            Me.Invoke(New OnFileSharingProgressHandle(AddressOf OnFileSharingProgress), New Object() {package, index, count})
        Else
            picLoading.Visible = True

            If m_dicSoftPackage Is Nothing Then m_dicSoftPackage = New Dictionary(Of String, FileSharingPackageInfo)

            ' A duplicate path is ignored, so the first package reported for that path is kept.
            If Not m_dicSoftPackage.ContainsKey(package.PackagePath) Then
                m_dicSoftPackage.Add(package.PackagePath, package)
            End If

        End If
    End Sub

    Private Sub OnFileSharingComplete()

        If Me.InvokeRequired Then
            Me.Invoke(New OnFileSharingCompleteHandle(AddressOf OnFileSharingComplete))
        Else
            ' Binds whatever was collected, which is Nothing if no progress callback ran.
            dgvSoft.SoftPackages = m_dicSoftPackage
            ' The mirror becomes the same grid instance, so the select-all and reverse buttons
            ' then act on this grid.
            dgvSoftMirror = dgvSoft
            RefreshSoftGrid(dgvSoft)
            Me.txtStatus.Text = "Finished."
            ' For example, a grid with 12 rows shows "Software(12)".
            Me.lblSoftNum.Text = String.Format("Software({0})", Me.dgvSoftMirror.Rows.Count)
            Me.picLoading.Visible = False
        End If
    End Sub

    Protected Overridable Sub OnPackageAdd(ByVal package As FileSharingPackageInfo)
        If Me.InvokeRequired Then
            Me.Invoke(New OnPackageAddHandler(AddressOf OnPackageAdd), New Object() {package})
        Else
            AddPackage(package)
        End If

    End Sub

    Protected Sub OnPackageRemoved(ByVal lstPackages As List(Of FileSharingPackageInfo))
        ' A Nothing or empty list, or a grid not yet created, leaves everything unchanged.
        If Not lstPackages Is Nothing AndAlso lstPackages.Count > 0 Then
            If Not dgvSoft Is Nothing Then
                dgvSoft.RemoveItemByPackageInfo(lstPackages)
            End If
        End If
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If dgvSoftMirror Is Nothing Then Exit Sub

        For Each row As tbDataGridViewRow In dgvSoftMirror.Rows
            ' Rows hidden by filtering are skipped, so only visible rows are changed.
            If Not row.Visible Then Continue For
            row.IsSelected = True
        Next

    End Sub

    Private Sub btnReverseSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If dgvSoftMirror Is Nothing Then Exit Sub

        For Each row As tbDataGridViewRow In dgvSoftMirror.Rows
            If Not row.Visible Then Continue For
            row.Selected = Not row.Selected
        Next

    End Sub

    Private Sub btnSelectDevice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectDevice.Click
        ' The menu is rebuilt on each click, so it always lists the devices connected at that
        ' moment.
        menuSyncToDevice.SuspendLayout()
        menuSyncToDevice.Items.Clear()

        If _deviceManager.ConnectedDevices.Count > 0 Then

            Dim item As New ToolStripMenuItem("Development PC (Local Disk)", Nothing, AddressOf ChangeSyncToDevice)
            ' ChangeSyncToDevice ignores this Tag and always shows the "PC" page.
            item.Tag = "PC"
            menuSyncToDevice.Items.Add(item)
            menuSyncToDevice.Items.Add(New ToolStripSeparator)

            Dim iphoneDeviceItem As ToolStripMenuItem
            For Each device As iPhoneDevice In _deviceManager.ConnectedDevices

                ' A device with an empty identifier is left out, because the identifier keys its
                ' page and dictionary entry.
                If device.Identifier.Length = 0 Then Continue For

                iphoneDeviceItem = New ToolStripMenuItem(device.DeviceName, GetDeviceIcon(device), AddressOf ChangeToDevice)
                iphoneDeviceItem.Tag = device

                menuSyncToDevice.Items.AddRange(New ToolStripItem() {iphoneDeviceItem})
            Next

        Else
            Dim mnuNoAttachDevice As ToolStripMenuItem
            mnuNoAttachDevice = New ToolStripMenuItem("No Attach Device")
            menuSyncToDevice.Items.Add(mnuNoAttachDevice)
        End If

        menuSyncToDevice.ResumeLayout()
        menuSyncToDevice.Show(btnSelectDevice, New Point(0, btnSelectDevice.Height))
    End Sub

    Private Sub ChangeSyncToDevice(ByVal sender As Object, ByVal e As EventArgs)

        ShowFileSharingPage("PC")

        UpdateBtnSelectDeviceText()
    End Sub

    Private Sub ChangeToDevice(ByVal sender As Object, ByVal e As EventArgs)

        Dim device As iPhoneDevice
        Dim mnu As ToolStripMenuItem

        mnu = DirectCast(sender, ToolStripMenuItem)
        device = DirectCast(mnu.Tag, iPhoneDevice)

        ' An existing page is simply shown; otherwise the device is loaded on a background thread,
        ' which builds the panel.
        If pnlSoft.Controls.ContainsKey(device.Identifier) = False Then

            Try
                If Not iPhoneDeviceThread Is Nothing Then

                    ' Any exception from checking or aborting the previous thread is swallowed, so
                    ' the new load starts regardless.
                    If Not iPhoneDeviceThread.ThreadState = System.Threading.ThreadState.Stopped Then
                        iPhoneDeviceThread.Abort()
                    End If
                End If
            Catch ex As Exception

            End Try
            iPhoneDeviceThread = New Thread(AddressOf GetiPhoneDeviceThread)
            ' As a background thread, it does not keep the process alive when the form closes.
            iPhoneDeviceThread.IsBackground = True
            iPhoneDeviceThread.Start(device)

        Else

            ShowFileSharingPage(device.Identifier)
            UpdateBtnSelectDeviceText()
        End If


    End Sub

    ''' <summary>
    ''' Runs off the UI thread. It loads device info, queries installed applications (the result is
    ''' discarded), binds packages through LoadApplications, updates the button text and then loads
    ''' the panel. Any exception is logged and the finished flag stays False.
    ''' </summary>
    Private Sub GetiPhoneDeviceThread(ByVal e As Object)
        Try
            _isLoadFileSharingInfoFinished = False
            Dim device As iPhoneDevice

            device = CType(e, iPhoneDevice)

            LoadDeviceInfo(device)

            device.InstalledApplications(ApplicationType.Any, False)

            LoadApplications()

            UpdateBtnSelectDeviceText()

            LoadPnlSoft()

            _isLoadFileSharingInfoFinished = True

        Catch ex As Exception
            Common.Log(ex.ToString)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Marshals to the UI thread, then hides the loading indicator and re-enables device selection.
    ''' </summary>
    Private Sub DvgSoftMirrorLoadingFinished()
        If Me.InvokeRequired Then
            Me.Invoke(New ThreadStart(AddressOf DvgSoftMirrorLoadingFinished))
        Else
            Me.picLoading.Visible = False
            Me.btnSelectDevice.Enabled = True
        End If
    End Sub

    Private Sub LoadApplications()
        If Me.InvokeRequired Then
            Me.Invoke(New ThreadStart(AddressOf LoadApplications))
        Else
            ' Relies on dgvSoftMirror having already been assigned by OnFileSharingComplete.
            dgvSoftMirror.SoftPackages = m_dicSoftPackage
        End If
    End Sub

End Class
