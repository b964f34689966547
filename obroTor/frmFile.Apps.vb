' Keeps the left tree of a file form in step with the device's apps that enable file sharing.
' LoadRootNodes fills the tree and mPackages from the device's package list. Install and uninstall
' events from the device then add or remove entries after being marshalled to the UI thread.
' OnConnect and OnDisconnect attach and detach those handlers, which only happens for the
' FileSharing form type. mPackages, keyed by app identifier, is shared by every path and stops the
' same app from being added twice.
Imports Welmero.Device
Imports Welmero.CoreFoundation
Imports Welmero.Components

Partial Public Class frmFile
    Inherits frmFileBase

    Private mIconList As ImageList

    ''' <summary>
    ''' Keyed by app identifier; the event handlers read it directly, so it must exist before any
    ''' install or uninstall event arrives.
    ''' </summary>
    Dim mPackages As Dictionary(Of String, FileSharingPackageInfo)

    Dim mIsDoubleClick As Boolean

    ''' <summary>
    ''' True attaches the device's install and uninstall handlers and False detaches them. It does
    ''' nothing without a device or for any form type other than FileSharing.
    ''' </summary>
    Private Sub InstallUninstall(ByVal handleIt As Boolean)
        If Not mDevice Is Nothing AndAlso Me.mfrmType = FileFormType.FileSharing Then
            If handleIt Then
                AddHandler mDevice.UninstallApplicationSucceed, AddressOf OnUninstallApplicationSucceed
                AddHandler mDevice.InstallApplicationSucceed, AddressOf OnInstallApplicationSucceed
            Else
                RemoveHandler mDevice.UninstallApplicationSucceed, AddressOf OnUninstallApplicationSucceed
                RemoveHandler mDevice.InstallApplicationSucceed, AddressOf OnInstallApplicationSucceed
            End If
        End If

    End Sub

    Public Overloads Sub OnConnect(ByVal device As iPhoneDevice)
        InstallUninstall(True)
    End Sub

    Public Overloads Sub OnDisconnect(ByVal device As Welmero.Device.iPhoneDevice)

        InstallUninstall(False)

        ' Each known package's list status is reset to Nothing, but the entries themselves stay in
        ' mPackages.
        If Not mPackages Is Nothing AndAlso mPackages.Count > 0 Then
            For Each p As FileSharingPackageInfo In mPackages.Values
                SetListViewStatus(p, Nothing)
            Next
        End If

        ' Video forms end here without refreshing the buttons.
        If Me.mfrmType = FileFormType.Video Then Return

        UpdateButtonStatus()
    End Sub

    Private Sub OnInstallApplicationSucceed(ByVal sender As Object, ByVal e As InstallApplicationCompletedEventArgs)
        ' Device events may arrive on another thread. Invoke re-runs this handler on the UI
        ' thread, and the Return keeps the body from running twice.
        If Me.InvokeRequired Then
            Me.Invoke(New EventHandler(Of InstallApplicationCompletedEventArgs)(AddressOf OnInstallApplicationSucceed), sender, e)
            Return
        End If

        If Not e.Info.UIFileSharingEnabled Then Return

        ' The new app is ignored if either its UDID or its identifier is already a key. For
        ' example, an app already loaded by LoadRootNodes gets no second node.
        If mPackages.ContainsKey(e.UDID) Then Return
        If mPackages.ContainsKey(e.Info.Identifier) Then Return

        ' The app is recorded before the tree changes, so it stays in mPackages even if the empty
        ' catch below swallows a failure.
        mPackages.Add(e.Info.Identifier, e.Info)

        Try
            Select Case Me.mfrmType
                Case FileFormType.FileSharing, FileFormType.Video
                    AddFileSharingNode(e.Info)
                ' Document forms reload the current view by navigating back from the selected
                ' node, or do nothing when no node is selected.
                Case FileFormType.Document
                    If Me.tvwLeft.SelectedNode Is Nothing Then Return
                    mIsDoubleClick = True
                    Me.OpenOrCloseFolder(TreeNodeType.NavigationBack, Me.tvwLeft.SelectedNode)
            End Select


        Catch ex As Exception

        End Try
    End Sub

    Private Sub OnUninstallApplicationSucceed(ByVal sender As Object, ByVal e As Welmero.Device.UninstallApplicationCompletedEventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New EventHandler(Of UninstallApplicationCompletedEventArgs)(AddressOf OnUninstallApplicationSucceed), sender, e)
            Return
        End If

        If Not mPackages.ContainsKey(e.Identifier) Then Return

        ' RemoveFileSharingNode checks the key again, so its own Remove is skipped after this one.
        mPackages.Remove(e.Identifier)

        ' If the removed app's node is selected while a transfer runs, the transfer is aborted
        ' through the abort button's handler first.
        If Not Me.tvwLeft.SelectedNode Is Nothing AndAlso Me.tvwLeft.SelectedNode.Name = e.Identifier Then
            If mIsDownload OrElse mIsUpload Then
                Me.btnAbrot_Click(btnAbrot, EventArgs.Empty)
            End If
        End If

        Try
            Select Case Me.mfrmType
                Case FileFormType.FileSharing, FileFormType.Video

                    Me.RemoveFileSharingNode(e.Identifier)

                Case FileFormType.Document

                    If Me.tvwLeft.SelectedNode Is Nothing Then Return

                    mIsDoubleClick = True
                    Me.OpenOrCloseFolder(TreeNodeType.NavigationBack, Me.tvwLeft.SelectedNode)
            End Select


        Catch ex As Exception

        End Try

    End Sub

    Private Sub AddFileSharingNode(ByVal pkg As FileSharingPackageInfo)
        Dim image As Image = pkg.AppIcon

        ' The node starts with the shared "FileSharing" image. If no icon can be fetched, the
        ' method returns with that image and no Tag set.
        Dim node As TreeNode = Me.tvwLeft.Nodes.Add(pkg.Identifier, pkg.Name, "FileSharing")
        Me.Cursor = Cursors.Default

        If image Is Nothing Then
            image = mDevice.GetApplicationIcon(pkg.Identifier, pkg.Placeholder)
            If image Is Nothing Then Return
            pkg.AppIconOriginal = image

            ' A 16x16 thumbnail is stored under the identifier, while the full image is kept in
            ' AppIconOriginal.
            Me.tvwLeft.ImageList.Images.Add(node.Name, pkg.AppIconOriginal.GetThumbnailImage(16, 16, Nothing, IntPtr.Zero))
        Else
            Me.tvwLeft.ImageAdd(pkg.Identifier, pkg.AppIcon)
        End If

        node.ImageKey = node.Name
        node.SelectedImageKey = node.Name
        node.Tag = TreeNodeType.FileSharing
    End Sub

    Private Sub RemoveFileSharingNode(ByVal pkgidentifier As String)
        If mPackages.ContainsKey(pkgidentifier) Then
            mPackages.Remove(pkgidentifier)
        End If

        Dim lvw As tbListView = Me.GetCurrentListView()

        Me.tvwLeft.Nodes.RemoveByKey(pkgidentifier)

        ' If the removal cleared the selection, the stale file list and buttons are reset.
        If Me.tvwLeft.SelectedNode Is Nothing Then
            If Not lvw Is Nothing Then lvw.Items.Clear()
            UpdateButtonStatus()
        End If

    End Sub

    Private Sub BtnFav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.InitPlacesMenu()
    End Sub

    Private Sub ShowNoApp(ByVal showPanel As Boolean)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of Boolean)(AddressOf ShowNoApp), showPanel)
            Return
        End If

        If showPanel Then
            pnlNoApp.Visible = True
            pnlNoApp.BringToFront()
        Else
            pnlNoApp.SendToBack()
            pnlNoApp.Visible = False
        End If
    End Sub

    Private Sub LoadRootNodes(Optional ByVal _isRefresh As Boolean = False)
        ' Packages are fetched without icons, and _isRefresh is passed through to the helper.
        Dim pkgs As List(Of FileSharingPackageInfo) = iPhoneDeviceHelper.GetFileSharingPackagesWithoutIcon(MyBase.mDevice, _isRefresh, True)

        ' The no-app panel is shown when the list is empty.
        Me.ShowNoApp(((pkgs Is Nothing) OrElse (pkgs.Count = 0)))

        With Me.tvwLeft
            .BeginUpdate()
            .Nodes.Clear()

            .ShowLines = False

            .ShowPlusMinus = False
            .HideSelection = False
            .FullRowSelect = True
            .ItemHeight = 40
            .Indent = 10

            .HotTracking = False
            .ImageList = mIconList

            ' OwnerDrawAll means the tree paints no nodes itself.
            .DrawMode = TreeViewDrawMode.OwnerDrawAll
            Me.tvwLeft.SuspendLayout()

            Dim node As TreeNode = Nothing

            For Each pkg As FileSharingPackageInfo In pkgs
                ' Existing entries are kept, so a refresh rebuilds the nodes without duplicating
                ' keys.
                If Not mPackages.ContainsKey(pkg.Identifier) Then
                    mPackages.Add(pkg.Identifier, pkg)
                End If

                ' Lets the UI process messages between packages while a long list loads.
                Application.DoEvents()
                Dim key As String = String.Empty
                ' A package with no icon uses the shared "FileSharing" image. Otherwise its icon
                ' is added under its identifier and used for both states.
                If pkg.AppIcon Is Nothing Then
                    key = "FileSharing"
                Else
                    Me.tvwLeft.ImageAdd(pkg.Identifier, pkg.AppIcon)
                    key = pkg.Identifier
                End If

                node = .Nodes.Add(pkg.Identifier, pkg.Name, key)

                node.SelectedImageKey = key

                node.Tag = TreeNodeType.FileSharing
            Next

            Me.tvwLeft.ResumeLayout()
            .EndUpdate()
        End With

        pkgs.Clear()
        pkgs = Nothing
        Me.OnRootNodesLoaded()
    End Sub

End Class
