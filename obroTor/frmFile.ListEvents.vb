' Handles the file list of a device file browser form: renaming and creating folders through
' in-place label edits, drag and drop, Delete and Ctrl+V keys, and selection changes. mOperate
' tells the after-edit handler whether the edit is a rename or a new folder, and it is reset to
' None once an edit finishes. Files dropped onto the list and files pasted from the clipboard are
' both sent to UploadToPhoneThread. mThumbFolder is the root of a local cache of downloaded
' thumbnails.
Imports System.IO
Imports Welmero.Device
Imports Welmero.CoreFoundation
Imports PkgInstaller
Imports System.Runtime.InteropServices
Imports Welmero.Components

Partial Public Class frmFile
    Inherits frmFileBase

    ''' <summary>
    ''' Local folder that device paths are appended to when building cached thumbnail paths.
    ''' </summary>
    Private mThumbFolder As String
    Private mOperate As FileOperate
    Private mCopyPath As String

    ''' <summary>
    ''' Downloads the device file only if no cached copy exists, then loads the local copy. It
    ''' returns Nothing if the download fails. PNG files go through iPhonePNG and other files
    ''' through Common.ImageFromFile, and the extension test ignores case.
    ''' </summary>
    Private Overloads Function GetFileScreenImg(ByVal sFilePath As String) As Image
        Dim img As Image
        Dim afcReadDevice As IntPtr
        Dim strThumb As String
        img = Nothing
        ' Cached thumbnails keep the file's device folders, so files with the same name in
        ' different folders each get their own cached image.
        strThumb = mThumbFolder & sFilePath.TrimStart("/"c)
        ' The local directory must exist before GetFile writes into it.
        Folder.CheckFolder(Path.GetDirectoryName(strThumb))
        afcReadDevice = GetAfcHandle()
        ' For example, mThumbFolder "C:\cache\" and "/DCIM/a.jpg" give "C:\cache\DCIM/a.jpg".
        If Not File.Exists(strThumb) AndAlso Not mDevice.GetFile(afcReadDevice, sFilePath, strThumb) Then
            Return img
        End If
        If Path.GetExtension(sFilePath).ToLower = ".png" Then
            img = iPhonePNG.ImageFromFile(strThumb)
        Else
            img = Common.ImageFromFile(strThumb)
        End If
        Return img
    End Function

    ''' <summary>
    ''' Marks paths that may not be renamed. Contains matches the folder and anything below it,
    ''' while EndsWith matches only the folder itself, so "/var/lib/dpkg" matches but
    ''' "/Library/WebClips/x" does not. All comparisons are case-sensitive.
    ''' </summary>
    Private Function IsDefaultApplictionFolder(ByVal path As String) As Boolean
        Dim blnResult As Boolean
        blnResult = False
        If path.Contains("/var/mobile/Applications/") _
            OrElse path.Contains("/var/mobile/media/photos") _
            OrElse path.Contains("/Library/UserConfigurationProfiles") _
            OrElse path.EndsWith("/Library/WebClips") _
            OrElse path.EndsWith("/var/mobile/media/documents") _
            OrElse path.Contains("/var/root") _
            OrElse path.Contains("/var/mobile/media/photodata") _
            OrElse path.Contains("/var/lib") _
            OrElse path.EndsWith("/var/mobile/library") Then
            blnResult = True
        End If
        Return blnResult
    End Function

    ''' <summary>
    ''' Removes the Ctrl+C shortcut while the edit box is open, so the key reaches the text box
    ''' instead of the menu item. The after-edit handler restores it first, so every exit path gets
    ''' it back.
    ''' </summary>
    Public Sub lvw_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs)
        tsmiCopyPath.ShortcutKeys = Keys.None
    End Sub

    Private Sub lvw_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs)
        Dim fileInfo As iPhoneFileInfo = Nothing
        Dim readWriteDevice As IntPtr
        Dim lvwi As ListViewItem
        Dim lvw As ListView
        Dim strNewName As String
        Dim strLabel As String
        Dim strExt As String
        Dim strOldName As String

        tsmiCopyPath.ShortcutKeys = Keys.C Or Keys.Control
        lvw = CType(sender, ListView)
        lvwi = lvw.Items(e.Item)

        ' A rename is refused in search results, in file sharing when CanRenameFileSharing is
        ' false, and when the current folder is empty or one of the device root folders.
        If mOperate = FileOperate.Rename Then
            If mTreeNodeType = TreeNodeType.FileSearch Then
                e.CancelEdit = True
                Return
            End If
            If mTreeNodeType = TreeNodeType.FileSharing AndAlso Not CanRenameFileSharing() Then
                e.CancelEdit = True
                Return
            End If
            If mCurrentSelectPath = mDevice.iPath.RootFolder _
                OrElse mCurrentSelectPath = ("" & mDevice.iPath.UserApplictionFolder) _
                OrElse mCurrentSelectPath = "" _
                OrElse mCurrentSelectPath = mDevice.iPath.SystemApplictionFolder _
                OrElse mCurrentSelectPath = ("" & mDevice.iPath.DataFolder) Then
                e.CancelEdit = True
                Return
            End If
        End If

        ' A Nothing label means the edit ended without a change, so only real edits of protected
        ' paths are rejected.
        If e.Label IsNot Nothing AndAlso IsDefaultApplictionFolder(lvwi.Name) Then
            Dim objMessageForm As New MessageForm(Me.Language, MessageInfoType.OK, "", False)
            objMessageForm.ShowDialog(Me)
            e.CancelEdit = True
            Return
        End If

        If e.Label IsNot Nothing Then
            Dim lvwCenterTmp As ListView = lvwCenter
            If lvwCenterTmp Is Nothing Then
                Return
            End If
            If lvwCenterTmp.SelectedItems.Count > 0 Then
                Dim type As ListViewItemType = CType(lvwCenterTmp.SelectedItems(0).Tag, ListViewItemType)
                ' Path.GetExtension(".txt") returns ".txt", so a file name made only of an
                ' extension is rejected for anything but folders.
                If type <> ListViewItemType.Folder AndAlso e.Label = Path.GetExtension(e.Label) Then
                    Dim objMessageForm As New MessageForm(Me.Language, MessageInfoType.OK, "can_not_make_folder_user", False)
                    objMessageForm.Show(Me)
                    e.CancelEdit = True
                    Return
                End If
            End If
        End If

        ' Appending "" turns a Nothing label into an empty string. A name over 255 characters
        ' keeps its extension: 300 characters ending in ".jpg" become the first 251 characters
        ' plus ".jpg".
        strLabel = e.Label & ""
        If strLabel.Length > 255 Then
            strExt = Path.GetExtension(strLabel)
            strLabel = e.Label.Substring(0, 255 - strExt.Length)
            strLabel = strLabel & strExt
        End If

        ' An empty label cancels a rename. A new folder instead keeps the item's current text as
        ' its name, and the folder is still created below.
        If String.IsNullOrEmpty(e.Label) OrElse e.Label.Trim().Length = 0 Then
            If mOperate <> FileOperate.NewFolder Then
                e.CancelEdit = True
                Return
            End If
            strLabel = lvwi.Text
            e.CancelEdit = True
        End If

        If Len(strLabel) = 0 Then
            strLabel = lvwi.Text
        End If
        ' File-sharing items map their displayed text to a sharing path, while other items keep
        ' the full device path in Name. For example, "/var/mobile/Media/a.txt" renamed to "b.txt"
        ' gives "/var/mobile/Media/b.txt".
        strOldName = CStr(IIf(mTreeNodeType = TreeNodeType.FileSharing, GetSharingFilePath(lvw.Items(e.Item).Text), lvw.Items(e.Item).Name))
        strNewName = mDevice.GetDirectoryName(strOldName.Replace("\", "/")).TrimEnd(New Char() {"/"c}) & "/" & strLabel

        readWriteDevice = Me.GetAfcHandle

        ' If a directory already exists at the target path, the edit is rejected and the edit box
        ' is reopened.
        If Me.mDevice.IsDirectory(readWriteDevice, strNewName) Then
            Dim objMessageForm As New MessageForm(Me.Language, MessageInfoType.OK, String.Format("can_not_rename_folder", lvwi.Text), False)
            objMessageForm.Show(Me)
            e.CancelEdit = True
            lvwi.BeginEdit()
            Return
        End If

        If mOperate = FileOperate.NewFolder Then
            ' On a jailbroken device outside file sharing, folders are created through
            ' CreateDirectoryByAFC on the mobile-formatted path. Otherwise they are created
            ' through the current AFC handle.
            If mTreeNodeType <> TreeNodeType.FileSharing AndAlso mDevice.Jailbreaked AndAlso (strNewName.StartsWith("/") OrElse strNewName.StartsWith("")) Then
                Me.mDevice.CreateDirectoryByAFC(Me.mDevice.FormatToMobilePath(strNewName))
            Else
                Me.mDevice.CreateDirectory(readWriteDevice, strNewName)
            End If
            Me.AddChildNode(tvwLeft.SelectedNode, Me.CreateFolderNode(strNewName, Path.GetFileName(strNewName), mTreeNodeType))
            Me.RefreshTitle(lvw.Items.Count)
            btnNewFolder.Enabled = True
        Else
            Me.mDevice.Rename(readWriteDevice, strOldName, strNewName)
            ' A renamed folder gets an alias that records its old path against its new one.
            If lvwi.Tag = ListViewItemType.Folder Then
                Me.AddAlias(strOldName, strNewName)
            End If
        End If

        ' Name must hold the new path so later operations target the renamed item. The IsDirectory
        ' call fills fileInfo, which refreshes the modified-time column (sub-item 3).
        lvwi.Name = strNewName
        mOperate = FileOperate.None
        fileInfo = Nothing
        mDevice.IsDirectory(readWriteDevice, lvwi.Name, fileInfo)
        If fileInfo IsNot Nothing Then
            lvwi.SubItems(3).Text = fileInfo.st_mtime.ToString("")
        End If
    End Sub

    ''' <summary>
    ''' Passes the first selected item's text, or an empty string if nothing is selected, to
    ''' DelRecycle, then rebuilds the tree.
    ''' </summary>
    Private Sub lvw_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lvwView As ListView
        Dim state As String
        lvwView = CType(sender, ListView)
        state = ""
        If lvwView.SelectedItems.Count > 0 Then
            state = lvwView.SelectedItems(0).Text
        End If
        Me.DelRecycle(state)
        Me.RefreshTree()
    End Sub

    ''' <summary>
    ''' Only file-drop data that arrives as an array is uploaded. Any exception is swallowed, so a
    ''' failed drop never escapes the event.
    ''' </summary>
    Private Sub lvw_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Try
            Dim objData As Object = e.Data.GetData(DataFormats.FileDrop)
            If Not TypeOf objData Is Array Then
                Return
            End If
            Dim arrFiles As String() = CType(objData, String())
            If mTreeNodeType <> TreeNodeType.Device Then
                arrFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
            End If
            If arrFiles.Length > 0 Then
                Dim dirs As New List(Of String)
                For Each src As String In CType(objData, IEnumerable)
                    dirs.Add(src)
                Next
                Me.UploadToPhoneThread(dirs)
            End If
            ' The effect is reset to None after the upload has been queued.
            e.Effect = DragDropEffects.None
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' On Common, FileSystem and Device nodes the effect is left unchanged, so the list does not
    ''' accept drops there.
    ''' </summary>
    Private Sub lvw_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If mTreeNodeType = TreeNodeType.Common OrElse mTreeNodeType = TreeNodeType.FileSystem OrElse mTreeNodeType = TreeNodeType.Device Then
            Return
        End If
        If e.Data.GetDataPresent("") OrElse e.Data.GetDataPresent("") Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Drags the device paths held in the selected items' Name values. No drag starts if nothing is
    ''' selected or on a Device node, and the data object is kept in mDataObject.
    ''' </summary>
    Private Sub lvw_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs)
        Dim lvw As ListView
        Dim lstNames As List(Of String)
        lvw = CType(sender, ListView)
        lstNames = New List(Of String)
        For Each lvwi As ListViewItem In lvw.SelectedItems
            lstNames.Add(lvwi.Name)
        Next
        If lstNames.Count <= 0 Then
            Return
        End If
        If mTreeNodeType = TreeNodeType.Device Then
            Return
        End If
        Try
            mDataObject = New DataObject("", lstNames)
            Me.DoDragDrop(mDataObject, DragDropEffects.Copy)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lvw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Delete is ignored on Device nodes.
        If e.KeyCode = Keys.Delete AndAlso mTreeNodeType <> TreeNodeType.Device Then
            DoDelete()
        End If
        If e.Control AndAlso e.KeyCode = Keys.V Then
            ' Reads the selected tree node's name before any other check, so a tree with no
            ' selection fails here.
            Dim strNodeName As String = tvwLeft.SelectedNode.Name
            If mTreeNodeType = TreeNodeType.MyFavorite Then
                Return
            End If
            If mTreeNodeType = TreeNodeType.FileSearch Then
                Return
            End If
            ' No paste happens when the selected tree node's name equals mCopyPath, or in
            ' favorites or search results.
            If strNodeName = mCopyPath Then
                Return
            End If
            Dim dirs As New List(Of String)
            For Each src As String In Clipboard.GetFileDropList
                dirs.Add(src)
            Next
            If dirs IsNot Nothing AndAlso dirs.Count > 0 Then
                Me.UploadToPhoneThread(dirs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the toolbar buttons to match the new selection.
    ''' </summary>
    Private Sub lvw_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetToolButtonState(CType(sender, ListView))
    End Sub

End Class
