' Links the left folder tree to the device's file-sharing apps: it maps tree nodes and
' file-sharing types to app identifiers in mAppPackages, switches the file-sharing AFC connection
' when the selected app changes, sorts bundle IDs with string tests, and moves the tree to a
' device path. Nodes are keyed by their Name, which holds either a device path or an app
' identifier. mAppPackages, mTypeAppIdentifiers and mFileSharingRootPath must be filled before the
' lookups run. LoadAppIcons and ClearFileList marshal themselves onto the UI thread, so they can
' be called from worker threads.
Imports System.Threading
Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class frmFile
    Inherits frmFileBase

#Region "私有成员"
    ''' <summary>
    ''' Cleared only while GotoPath expands a node, so code reading it during that expansion can
    ''' tell it apart from one the user made.
    ''' </summary>
    Private mIsUserExpand As Boolean
    ''' <summary>
    ''' CheckAllowDrop switches AllowDrop on this list to match the selected node.
    ''' </summary>
    Private mFileListView As tbListView
    ''' <summary>
    ''' Name of the tree node that groups all file-sharing apps; it belongs to no single app and
    ''' takes no drops.
    ''' </summary>
    Private mFileSharingRootPath As String
    ''' <summary>
    ''' Identifier of the app whose AFC connection is held in miTunesFileSharingAfc, used to skip
    ''' reopening the same app.
    ''' </summary>
    Private mAfcAppIdentifier As String
#End Region

#Region "方法"
    ''' <summary>
    ''' Returns True and leaves AllowDrop unchanged when nothing is selected; only the file-sharing
    ''' root node turns dropping off and yields False.
    ''' </summary>
    Private Function CheckAllowDrop() As Boolean
        Dim result As Boolean = True
        Dim path As String = String.Empty
        If Me.tvwLeft.SelectedNode Is Nothing Then
            Return result
        End If
        path = Me.tvwLeft.SelectedNode.Name
        If path <> Me.mFileSharingRootPath Then
            Me.mFileListView.AllowDrop = True
            Return result
        End If
        Me.mFileListView.AllowDrop = False
        result = False
        Return result
    End Function

    ''' <summary>
    ''' If the text before the first separator is a key of mAppPackages, that text is replaced. For
    ''' example, a separator at index 5 makes the first five characters the prefix. Replace swaps
    ''' every occurrence of the prefix, not just the leading one, and a separator at index 0 or no
    ''' separator leaves the value as it is.
    ''' </summary>
    Private Function GetDisplayName(ByVal value As String) As String
        Dim result As String = value
        Dim separatorIndex As Integer = value.IndexOf(HiddenStrings.Table.GetString(18848))
        If separatorIndex <= 0 Then
            Return result
        End If
        Dim prefix As String = value.Substring(0, separatorIndex)
        If Not Me.mAppPackages.ContainsKey(prefix) Then
            Return result
        End If
        result = result.Replace(prefix, HiddenStrings.Table.GetString(18854))
        Return result
    End Function

    ''' <summary>
    ''' Climbs from the node toward the root and returns the first name that is a key of
    ''' mAppPackages. Reaching the node named mFileSharingRootPath, or passing the root, yields an empty
    ''' string, so such nodes belong to no app.
    ''' </summary>
    Private Function GetNodeIdentifier(ByVal node As TreeNode) As String
        Dim mName As String = node.Name
        Dim nodeCurrent As TreeNode = node
        Do
            If nodeCurrent.Tag IsNot Nothing AndAlso TypeOf nodeCurrent.Tag Is TreeNodeType Then
                ' A node whose TreeNodeType tag is Document holds a FileSharingType name rather
                ' than an identifier, so it is translated through mTypeAppIdentifiers before the
                ' lookup.
                If CType(nodeCurrent.Tag, TreeNodeType) = TreeNodeType.Document Then
                    mName = Me.GetFileSharingTypeName(mName)
                End If
            End If
            If Me.mAppPackages.ContainsKey(mName) Then
                Return mName
            End If
            If mName = Me.mFileSharingRootPath Then
                mName = ""
                Return mName
            End If
            nodeCurrent = nodeCurrent.Parent
            If nodeCurrent Is Nothing Then
                mName = ""
                Return mName
            End If
            mName = nodeCurrent.Name
        Loop
    End Function

    ''' <summary>
    ''' Matches by enum name through ToString and returns an empty string when no FileSharingType
    ''' has that name.
    ''' </summary>
    Private Function GetFileSharingTypeName(ByVal typeName As String) As String
        Dim result As String = ""
        For Each fsType As FileSharingType In Me.mTypeAppIdentifiers.Keys
            If typeName = fsType.ToString() Then
                result = Me.mTypeAppIdentifiers(fsType)
                Exit For
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' An empty identifier leaves the current connection in place, and a repeated identifier skips
    ''' opening a new Documents connection.
    ''' </summary>
    Private Sub SelectFileSharingApp(ByVal node As TreeNode)
        Dim identifier As String = Me.GetNodeIdentifier(node)
        If identifier.Length <= 0 Then
            Return
        End If
        If Me.mAfcAppIdentifier = identifier Then
            Return
        End If
        Me.mAfcAppIdentifier = identifier
        Me.miTunesFileSharingAfc = Me.mDevice.GetAfcByFileSharing(Me.mAfcAppIdentifier, HouseArrestType.Documents)
    End Sub

    Private Sub LoadAppIcons()
        ' Invoke runs synchronously, so the method re-enters on the UI thread and the worker call
        ' returns only after the icons are added.
        If Me.InvokeRequired Then
            Me.Invoke(New ThreadStart(AddressOf Me.LoadAppIcons))
            Return
        End If
        If Me.mAppPackages Is Nothing Then
            Return
        End If
        If Me.mAppPackages.Count <= 0 Then
            Return
        End If
        ' Images are keyed by the app Identifier so list items can refer to them by key. The
        ' ContainsKey checks keep repeated calls from adding duplicates. AppIcon goes into
        ' mSmallImages and AppSmallIcon into mLargeImages.
        For Each fileSharingPackageInfo As FileSharingPackageInfo In Me.mAppPackages.Values
            If fileSharingPackageInfo.AppIcon IsNot Nothing AndAlso Not Me.mSmallImages.Images.ContainsKey(fileSharingPackageInfo.Identifier) Then
                Me.mSmallImages.Images.Add(fileSharingPackageInfo.Identifier, fileSharingPackageInfo.AppIcon)
            End If
            If fileSharingPackageInfo.AppSmallIcon IsNot Nothing AndAlso Not Me.mLargeImages.Images.ContainsKey(fileSharingPackageInfo.Identifier) Then
                Me.mLargeImages.Images.Add(fileSharingPackageInfo.Identifier, fileSharingPackageInfo.AppSmallIcon)
            End If
        Next
    End Sub

    Private Sub ClearFileList()
        If Me.InvokeRequired Then
            Me.Invoke(New ThreadStart(AddressOf Me.ClearFileList))
        Else
            Dim lvw As ListView = Me.GetCurrentListView()
            lvw.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The indexer throws if mCurrentSharingType has no entry in mTypeAppIdentifiers. Keys are unique, so at most one
    ''' package matches, and Nothing is returned when none does.
    ''' </summary>
    Private Function GetCurrentPackageInfo() As FileSharingPackageInfo
        Dim result As FileSharingPackageInfo = Nothing
        Dim identifier As String = Me.mTypeAppIdentifiers(Me.mCurrentSharingType)
        For Each key As String In Me.mAppPackages.Keys
            If key = identifier Then
                result = Me.mAppPackages(key)
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' The prefix test runs on the original casing. The suffix and substring tests run after
    ''' lowercasing, and any single match is enough.
    ''' </summary>
    Private Function IsSupportedApp(ByVal bundleId As String) As Boolean
        Dim result As Boolean = False
        If Not bundleId.StartsWith(HiddenStrings.Table.GetString(18878)) Then
            Return False
        End If
        result = False
        bundleId = bundleId.ToLower()
        If bundleId.EndsWith(HiddenStrings.Table.GetString(18884)) OrElse
           bundleId.Contains(HiddenStrings.Table.GetString(18896)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(18908)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(18922)) OrElse
           bundleId.Contains(HiddenStrings.Table.GetString(18934)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(18946)) Then
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' Same pattern as IsSupportedApp with its own prefix and list: any match among the lowercase
    ''' tests marks the bundle as filtered.
    ''' </summary>
    Private Function IsFilteredApp(ByVal bundleId As String) As Boolean
        Dim result As Boolean = False
        If Not bundleId.StartsWith(HiddenStrings.Table.GetString(18958)) Then
            Return False
        End If
        result = False
        bundleId = bundleId.ToLower()
        If bundleId.EndsWith(HiddenStrings.Table.GetString(18964)) OrElse
           bundleId.Contains(HiddenStrings.Table.GetString(18980)) OrElse
           bundleId.Contains(HiddenStrings.Table.GetString(19000)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(19012)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(19024)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(19036)) OrElse
           bundleId.Contains(HiddenStrings.Table.GetString(19048)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(19058)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(19068)) OrElse
           bundleId.Contains(HiddenStrings.Table.GetString(19078)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(19086)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(19094)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(19102)) OrElse
           bundleId.EndsWith(HiddenStrings.Table.GetString(19112)) OrElse
           bundleId.Contains(HiddenStrings.Table.GetString(19124)) Then
            result = True
        End If
        Return result
    End Function

    Public Overrides Function IsLargeIcon() As Boolean
        Return Me.mCurrentView = View.LargeIcon
    End Function

    ''' <summary>
    ''' Returns True only when it selects a child of the current node. Paths handed to OpenFolder
    ''' take its result, and every other exit or exception gives False.
    ''' </summary>
    Private Function GotoPath(ByVal path As String) As Boolean
        Dim result As Boolean = False
        Try
            ' Taken up front because the directory and existence checks below both need it.
            Dim afcHandle As IntPtr = Me.GetAfcHandle()
            ' Searches the whole tree by node Name. Exactly one match is selected directly and the
            ' method ends there.
            Dim arrNodes As TreeNode() = Me.tvwLeft.Nodes.Find(path, True)
            If arrNodes.Length = 1 Then
                Me.tvwLeft.SelectedNode = arrNodes(0)
                Return result
            End If

            If Me.tvwLeft IsNot Nothing Then
                If Me.tvwLeft.SelectedNode IsNot Nothing Then
                    If path = Me.tvwLeft.SelectedNode.Name Then
                        Return False
                    End If
                End If
            End If

            ' A path that is not a directory on the device is reported with the path inserted into
            ' the message, and navigation stops.
            If Not Me.mDevice.IsDirectory(afcHandle, path) Then
                Dim frmMessage As New MessageForm(Me.Language, MessageInfoType.OK, String.Format(HiddenStrings.Table.GetString(19138), path), False)
                frmMessage.ShowDialog(Me)
                Return False
            End If

            ' Outside file-sharing mode, an existing path that lacks a certain prefix ends here
            ' without opening anything.
            If Me.mTreeNodeType <> TreeNodeType.FileSharing Then
                If Me.mDevice.Exists(afcHandle, path) AndAlso Not path.StartsWith(HiddenStrings.Table.GetString(19168)) Then
                    Return result
                End If
            End If

            ' When the selected node has this particular name, children are not searched and the
            ' folder is opened directly.
            If Me.tvwLeft.SelectedNode.Name = HiddenStrings.Table.GetString(19174) Then
                result = Me.OpenFolder(path)
                Return result
            End If

            ' Only the direct children of the selected node are searched, so a deeper match here
            ' leads to OpenFolder.
            Dim arrFound As TreeNode() = Me.tvwLeft.SelectedNode.Nodes.Find(path, False)
            If arrFound.Length = 0 Then
                result = Me.OpenFolder(path)
                Return result
            End If

            ' FindNode chooses among the direct matches, and no choice ends navigation.
            Dim nodeFound As TreeNode = Me.FindNode(arrFound, path)
            If nodeFound Is Nothing Then
                Return False
            End If

            Dim nodeSelected As TreeNode = Me.tvwLeft.SelectedNode
            ' Expanding the node first makes the found child visible before it is selected.
            If Not nodeSelected.IsExpanded Then
                Me.mIsUserExpand = False
                nodeSelected.Expand()
                Me.mIsUserExpand = True
            End If
            nodeFound.EnsureVisible()
            Me.tvwLeft.SelectedNode = nodeFound
            result = True
        Catch ex As Exception
            ' Any failure is only logged, so the caller sees False unless a result was already
            ' set.
            Common.Log("GotoPath" & ex.ToString)
        End Try
        Return result
    End Function
#End Region

End Class
