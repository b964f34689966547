' Shows the apps on a connected device that share files, both as items in a list view and as child
' nodes under a tree node, and picks the AFC handle that file operations use for the selected
' node. FileSharingUpdate reads the packages from the device once into mFileSharingPackages and
' then fills the list and tree from that cache. LoadRealPackageIcon then fetches any large icons
' that are still missing. Selecting a package node opens a file-sharing AFC handle only when the
' package identifier changes, and it records that identifier on the package's list item, where
' SearchFolderAndBackup reads it back. mLastView holds a view to restore later, and View.Tile in
' it means nothing is saved.
Imports Welmero.Components
Imports Welmero.CoreFoundation

Partial Public Class frmFile

    Inherits frmFileBase

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' View given to lvwFileSharing whenever the package list is rebuilt or a node type change
    ''' finds no saved view.
    ''' </summary>
    Private mFileSharingView As View
    Private imlAppSmall As ImageList
    Private imlAppLarge As ImageList
    Private lvwFileSharing As tbListView
    ''' <summary>
    ''' Once True, FileSharingUpdate never asks the device again and uses only the cached
    ''' dictionary.
    ''' </summary>
    Private mPackagesLoaded As Boolean
    ''' <summary>
    ''' Set after the first pass that lists packages, so package tree nodes are created at most
    ''' once, even when that pass skipped them.
    ''' </summary>
    Private mPackageNodesAdded As Boolean
    Private mFileSharingNodeName As String
    ''' <summary>
    ''' Identifier of the package whose AFC handle is open, so reselecting the same package does not
    ''' reopen it.
    ''' </summary>
    Private mCurrentIdentifier As String
    ''' <summary>
    ''' Cache of packages keyed by identifier, which is also the Name of each list item, so lookups
    ''' by lvi.Name hit it.
    ''' </summary>
    Private mFileSharingPackages As Dictionary(Of String, FileSharingPackageInfo)
    ''' <summary>
    ''' Saved view to restore. View.Tile marks that there is nothing to restore, and RestoreListView
    ''' resets it to Tile after use.
    ''' </summary>
    Private mLastView As View
    Private mFileSharingTypeNames As Dictionary(Of FileSharingType, String)
    ''' <summary>
    ''' Handle returned by GetAfcHandleByType for FileSearch nodes.
    ''' </summary>
    Private mSearchAfcHandle As IntPtr
    Private mFileSharingNodeText As String

    Private Sub SetFileSharingListView(ByVal nodetype As TreeNodeType, ByRef node As TreeNode)
        Dim temp As Boolean
        If nodetype <> mTreeNodeType Then
            mTreeNodeType = nodetype
            ' The file-sharing view is applied only when no saved view is waiting, so a pending
            ' restore is not overwritten.
            If lvwFileSharing.View <> mFileSharingView AndAlso mLastView = View.Tile Then
                lvwFileSharing.View = mFileSharingView
            End If
            lvwFileSharing.BringToFront()
        End If

        ' The root file-sharing node lists the packages themselves instead of a folder, with nodes
        ' added and icons requested.
        If node.Name = mFileSharingNodeName Then
            FileSharingUpdate(node, False, True)
            UpdateListViewItemCount(lvwFileSharing.Items.Count)
            Exit Sub
        End If

        If mFileSharingPackages.ContainsKey(node.Name) Then
            Dim package As FileSharingPackageInfo = mFileSharingPackages(node.Name)
            If package.Identifier <> mCurrentIdentifier Then
                mCurrentIdentifier = package.Identifier
                ' Switching packages replaces the shared file-sharing handle that
                ' GetAfcHandleByType returns for FileSharing, Document and Video nodes.
                miTunesFileSharingAfc = mDevice.GetAfcByFileSharing(node.Name, Welmero.Device.HouseArrestType.VendContainer)
            End If
            SelectPackage(node.Name, mCurrentIdentifier)
        End If

        ' Without an open handle the folder cannot be read, so the view is left as it is.
        If miTunesFileSharingAfc = IntPtr.Zero Then
            Exit Sub
        End If

        PrepareFolderNode(node)
        temp = False
        ' A node with no children, or with one child whose text is blank, is treated as
        ' unexpanded, and temp tells RefreshView so.
        If node.Nodes.Count = 0 Then
            temp = True
        ElseIf node.Nodes.Count = 1 AndAlso node.Nodes(0).Text.Length = 0 Then
            temp = True
        End If
        RefreshView(node, True, temp)
        UpdateListViewItemCount(lvwFileSharing.Items.Count)
    End Sub

    Private Sub FileSharingUpdate(ByVal node As TreeNode, Optional ByVal bl_SkipNode As Boolean = False, Optional ByVal showicon As Boolean = False)
        Dim File_Sharing_list As List(Of FileSharingPackageInfo) = New List(Of FileSharingPackageInfo)
        mCurrentSelectPath = node.Name
        ' After the first call the cache is always used. If the first device fetch returned
        ' nothing, later calls keep showing the empty state.
        If mPackagesLoaded OrElse mFileSharingPackages.Count <> 0 Then
            For Each loaded As FileSharingPackageInfo In mFileSharingPackages.Values
                File_Sharing_list.Add(loaded)
            Next
        Else
            node.Text = ""
            ' Lets the cleared node repaint before the device fetch blocks the UI thread.
            Application.DoEvents()
            node.Nodes.Clear()
            ' For this method, showicon is True only when called from SetFileSharingListView.
            File_Sharing_list = iPhoneDeviceHelper.GetFileSharingPackagesWithoutIcon(mDevice, showicon, False)
        End If
        mPackagesLoaded = True

        Dim bl_Empty As Boolean = File_Sharing_list Is Nothing OrElse File_Sharing_list.Count = 0
        SetEmptyState(bl_Empty)

        If Not bl_Empty Then
            lvwFileSharing.Items.Clear()
            mLastView = mFileSharingView
            lvwFileSharing.View = mFileSharingView
            ' Layout is suspended while items are added one by one and resumed after the loop.
            lvwFileSharing.SuspendLayout()

            For Each package As FileSharingPackageInfo In File_Sharing_list
                Dim item As New ListViewItem
                Dim node_FileSharing As TreeNode
                With item
                    .Name = package.Identifier
                    .Text = package.Name
                    .Tag = ListViewItemType.Folder
                    ' Three blank subitems make SubItems(2) exist. It holds the identifier tag set
                    ' by SelectBackupFile.
                    .SubItems.Add("")
                    .SubItems.Add("")
                    .SubItems.Add("")

                    Try
                        ' Icons are keyed by identifier and added only once. Any failure while
                        ' adding is ignored, and the item simply has no icon.
                        If Not imlAppSmall.Images.ContainsKey(package.Identifier) AndAlso package.AppIcon IsNot Nothing Then
                            imlAppSmall.Images.Add(package.Identifier, package.AppIcon)
                        End If
                        If Not imlAppLarge.Images.ContainsKey(package.Identifier) AndAlso package.AppIconOriginal IsNot Nothing Then
                            imlAppLarge.Images.Add(package.Identifier, package.AppIconOriginal)
                        End If
                    Catch ex As Exception
                    End Try

                    ' Only LargeIcon view shows the app image. Other views get a blank key even
                    ' when an icon is cached.
                    If mFileSharingView = View.LargeIcon Then
                        If imlAppLarge.Images.ContainsKey(package.Identifier) Then
                            .ImageKey = package.Identifier
                        Else
                            .ImageKey = ""
                        End If
                    Else
                        .ImageKey = ""
                    End If

                    ' The dictionary keeps the first package seen for an identifier, and
                    ' duplicates are not added again.
                    If Not mFileSharingPackages.ContainsKey(.Name) Then
                        mFileSharingPackages.Add(.Name, package)
                    End If
                End With
                lvwFileSharing.Items.Add(item)

                ' Tree children are added only when the caller allows it and no earlier pass has
                ' added them.
                If Not bl_SkipNode Then
                    If Not mPackageNodesAdded Then
                        node_FileSharing = CreateTreeNode(package.Identifier, package.Name, TreeNodeType.FileSharing)
                        If node_FileSharing IsNot Nothing Then
                            node.Nodes.Add(node_FileSharing)
                        End If
                    End If
                End If
            Next

            mPackageNodesAdded = True
            lvwFileSharing.ResumeLayout()
        End If

        UpdateShowButtonStatus("")
        UpdateButtonStatus()
        If mDevice.IsDeviceRemount Then
            mFileSharingNodeText = ""
        Else
            mFileSharingNodeText = ""
        End If
        UpdateCurrentPath(tvwLeft.SelectedNode.Name)
        node.Text = mFileSharingNodeText
        ' Runs after the list is built, so items already show while missing icons load.
        LoadRealPackageIcon(lvwFileSharing)
    End Sub

    Private Sub LoadRealPackageIcon(ByVal lvw As tbListView)
        Dim AppIcon As Image
        For Each lvi As ListViewItem In lvw.Items
            ' Keeps the form responsive between per-item device reads.
            Application.DoEvents()
            If mFileSharingPackages.ContainsKey(lvi.Name) Then
                Dim package As FileSharingPackageInfo = mFileSharingPackages(lvi.Name)
                ' An image already in the list backfills the package's own icon field, so both
                ' stay in step.
                If imlAppLarge.Images.ContainsKey(lvi.Name) Then
                    If package.AppIconOriginal Is Nothing Then
                        package.AppIconOriginal = imlAppLarge.Images(lvi.Name)
                    End If
                Else
                    Try
                        ' A package that has an icon but is not yet in the image list is added
                        ' there, and its ImageKey is left unchanged.
                        If package.AppIconOriginal IsNot Nothing Then
                            imlAppLarge.Images.Add(lvi.Name, package.AppIconOriginal)
                            Continue For
                        End If

                        ' Fetched from the device using the package identifier and path info.
                        ' Failures are logged and the item keeps no icon.
                        AppIcon = iPhoneDeviceHelper.GetDevicePNGData(mDevice, package.Identifier, package.Pathinfo)
                        If AppIcon IsNot Nothing Then
                            package.AppIconOriginal = AppIcon
                            imlAppLarge.Images.Add(lvi.Name, AppIcon)
                            If lvw.View = View.LargeIcon Then
                                lvi.ImageKey = lvi.Name
                            End If
                        End If
                    Catch ex As Exception
                        Welmero.CoreFoundation.Common.Log(ex.ToString())
                    End Try
                End If
            End If
        Next
    End Sub

    Private Sub RestoreListView()
        ' Marshals to the UI thread with Invoke, because list view properties must be set on the
        ' thread that owns the control.
        If Me.InvokeRequired Then
            Me.Invoke(New RestoreViewHandler(AddressOf RestoreListView))
        Else
            ' Restores only when a named tree node is selected, then clears the saved view so it
            ' is applied once.
            If tvwLeft.SelectedNode IsNot Nothing AndAlso tvwLeft.SelectedNode.Name <> "" Then
                If mLastView <> View.Tile Then
                    lvwFileSharing.View = mLastView
                    mLastView = View.Tile
                End If
            End If
        End If
    End Sub

    Private Sub SetFileSharingTypeView(ByVal nodetype As TreeNodeType, ByRef node As TreeNode)
        If nodetype <> mTreeNodeType Then
            mTreeNodeType = nodetype
            If lvwFileSharing.View <> mFileSharingView AndAlso mLastView = View.Tile Then
                lvwFileSharing.View = mFileSharingView
            End If
            lvwFileSharing.BringToFront()
        End If

        ' Unlike SetFileSharingListView, this always applies a saved view and consumes it.
        If mLastView <> View.Tile Then
            lvwFileSharing.View = mLastView
            mLastView = View.Tile
        End If

        ' For Document and Video nodes, the node name is matched against the enum names of the
        ' keys to set mFileSharingType. With no match, the previous type is kept.
        If nodetype = TreeNodeType.Document OrElse nodetype = TreeNodeType.Video Then
            If mFileSharingTypeNames IsNot Nothing Then
                For Each sharingType As FileSharingType In mFileSharingTypeNames.Keys
                    If node.Name = sharingType.ToString() Then
                        mFileSharingType = sharingType
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the node's children only when bl_Keep is False and a node is given. Calls from other
    ''' threads are marshalled to the UI thread first.
    ''' </summary>
    Private Sub ClearFolderNodes(ByVal bl_Keep As Boolean, Optional ByVal node As TreeNode = Nothing)
        If Me.InvokeRequired Then
            Me.Invoke(New ClearNodesHandler(AddressOf ClearFolderNodes), New Object() {bl_Keep, node})
        Else
            If Not bl_Keep Then
                If node IsNot Nothing Then
                    node.Nodes.Clear()
                End If
            End If
        End If
    End Sub

    Private Function GetCurrentFolderString() As String
        ' Needs mFileSharingType to be a key of mFileSharingTypeNames, otherwise the lookup
        ' throws.
        Return mFileSharingTypeNames(mFileSharingType)
    End Function

    Private Sub SelectPackage(ByVal packagename As String, ByVal identifier As String)
        Dim file_lvi As ListViewItem
        For Each file_lvi In Me.lvwFileSharing.Items
            ' The match ignores case. Only the first matching item is tagged.
            If file_lvi.Name.ToLower() = packagename.ToLower() Then
                SelectBackupFile(file_lvi, identifier)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub SelectBackupFile(ByRef lvitem As ListViewItem, ByVal value As String)
        lvitem.SubItems(2).Tag = value
    End Sub

    ''' <summary>
    ''' Returns the identifier stored by SelectBackupFile for the item whose name matches without
    ''' regard to case, or an empty string when there is no match or no tag.
    ''' </summary>
    Private Function SearchFolderAndBackup(ByVal value As String) As String
        Dim package_folder As String = ""
        Dim current_lvi As ListViewItem
        Dim folder_tag As Object
        For Each current_lvi In Me.lvwFileSharing.Items
            If current_lvi.Name.ToLower() = value.ToLower() Then
                folder_tag = current_lvi.SubItems(2).Tag
                If Not String.IsNullOrEmpty(CStr(folder_tag)) Then
                    package_folder = CStr(folder_tag)
                End If
                Exit For
            End If
        Next
        Return package_folder
    End Function

    Private Function GetCurrentFolder(ByVal pkg_identifier As String) As String
        If pkg_identifier.StartsWith("") Then
            Return pkg_identifier
        End If
        Return "/"
    End Function

    Public Overrides Function GetAfcHandle() As IntPtr
        Return GetAfcHandleByType(mTreeNodeType)
    End Function

    ''' <summary>
    ''' FileSearch uses the search handle, FileSharing, Document and Video use the current package
    ''' handle, and every other node type uses the device default.
    ''' </summary>
    Private Function GetAfcHandleByType(ByVal nodetype As TreeNodeType) As IntPtr
        Dim handle As IntPtr = IntPtr.Zero
        Select Case nodetype
            Case TreeNodeType.FileSearch
                handle = mSearchAfcHandle
            Case TreeNodeType.FileSharing, TreeNodeType.Document, TreeNodeType.Video
                handle = miTunesFileSharingAfc
            Case Else
                handle = mDevice.DefaultAfcHandle
        End Select
        Return handle
    End Function
End Class
