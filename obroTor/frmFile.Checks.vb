' Gives the file browser form its checks and helpers: whether export, upload, paste and open are
' allowed, stopping background threads, picking the list view, finding a free name on the device,
' and caching photo thumbnails. Most checks read the shared fields mTreeNodeType and
' mCurrentSelectPath, so they only give right answers after those fields are set for the node now
' shown. GetCurrentListView is the single mapping from node type to list view, and several checks
' rely on it.
Imports Microsoft.VisualBasic
Imports System.IO
Imports PkgInstaller.ZipUtil
Imports Welmero.CoreFoundation
Imports System.Threading
Imports System.Collections.Generic
Imports Welmero.Components
Imports Welmero
Imports PkgInstaller

Partial Public Class frmFile
    Inherits frmFileBase

    ''' <summary>
    ''' Running worker threads keyed by tree node type, so at most one is kept per node type;
    ''' AbortAllThread empties it.
    ''' </summary>
    Private mDicThreadList As Dictionary(Of TreeNodeType, Thread)

    ''' <summary>
    ''' Clipboard worker threads keyed by folder path; only the entry for the current path is ever
    ''' aborted here.
    ''' </summary>
    Private mDictClipBoardThread As Dictionary(Of String, Thread)
    Private mListviewSearchResult As tbListView
    Private mListviewFavorite As tbListView
    Private mImageList As ImageList
    ''' <summary>
    ''' Cache folder on the PC; InvertedImage joins it directly to the image name, so it must end
    ''' with a path separator for cache files to land inside it.
    ''' </summary>
    Private mPhotoCacheFolderOnPC As String
    Private mListviewSharing As tbListView
    ''' <summary>
    ''' Name of a tree node into which pasting is refused.
    ''' </summary>
    Private mCounterpartLookingFor As String

    ''' <summary>
    ''' Needs at least one item in lvwFile; in the file sharing view, sharing must also be enabled.
    ''' </summary>
    Private Function CanExport() As Boolean
        Dim blnResult As Boolean = Me.lvwFile.Items.Count > 0
        If blnResult AndAlso mTreeNodeType = TreeNodeType.FileSharing Then
            blnResult = Me.CheckFileSharingEnable()
        End If
        Return blnResult
    End Function

    ''' <summary>
    ''' The item count comes from lvwFile, but the selection comes from whichever list view
    ''' GetCurrentListView returns for the node type.
    ''' </summary>
    Private Function CanExportSelected() As Boolean
        Dim blnResult As Boolean = CanExport()
        If GetCurrentListView().SelectedItems.Count = 0 Then
            blnResult = False
        End If
        Return blnResult
    End Function

    ''' <summary>
    ''' Returns False at the user or system application folders and at the empty path, even when
    ''' items are listed.
    ''' </summary>
    Private Function CanModifyFolder() As Boolean
        Dim blnResult As Boolean = Me.lvwFile.Items.Count > 0
        If mCurrentSelectPath = mDevice.iPath.UserApplictionFolder OrElse _
           mCurrentSelectPath = "" & mDevice.iPath.UserApplictionFolder OrElse _
           mCurrentSelectPath = "" OrElse _
           mCurrentSelectPath = mDevice.iPath.SystemApplictionFolder OrElse _
           mCurrentSelectPath = "" & mDevice.iPath.SystemApplictionFolder Then
            blnResult = False
        End If
        Return blnResult
    End Function

    ''' <summary>
    ''' Only the search, root, other, media and UDisk views can allow upload. In those views a
    ''' selection needs at least one folder: for example, three selected files and no folder give
    ''' False.
    ''' </summary>
    Private Function CanUpload() As Boolean
        Dim blnResult As Boolean = False
        Dim lvw As ListView = Nothing
        Dim item As ListViewItem = Nothing

        If mTreeNodeType = TreeNodeType.FileSearch Then
            lvw = mListviewSearchResult
        ElseIf mTreeNodeType = TreeNodeType.Root OrElse mTreeNodeType = TreeNodeType.Other OrElse mTreeNodeType = TreeNodeType.Media OrElse mTreeNodeType = TreeNodeType.UDisk Then
            lvw = mListView
        End If

        If lvw Is Nothing Then
            Return blnResult
        End If

        For Each item In lvw.SelectedItems
            If item.Tag = ListViewItemType.Folder Then
                blnResult = True
                Exit For
            End If
        Next

        ' With nothing selected, an open path alone is enough.
        If lvw.SelectedItems.Count = 0 AndAlso mCurrentSelectPath <> "" Then
            blnResult = True
        End If
        Return blnResult
    End Function

    ''' <summary>
    ''' Checks run in order, cheapest first, and the clipboard is read last: no selected node,
    ''' favourite or search view, or the counterpart node each return False at once.
    ''' </summary>
    Private Function CanPaste() As Boolean
        Dim blnResult As Boolean = False
        Dim strNodeName As String = ""
        If Me.tvwFolder.SelectedNode Is Nothing Then
            Return blnResult
        End If
        strNodeName = Me.tvwFolder.SelectedNode.Name
        If mTreeNodeType = TreeNodeType.MyFavorite OrElse mTreeNodeType = TreeNodeType.FileSearch Then
            Return blnResult
        End If
        If strNodeName = mCounterpartLookingFor Then
            Return blnResult
        End If
        If Clipboard.GetFileDropList().Count > 0 Then
            blnResult = True
        End If
        Return blnResult
    End Function

    Private Function CanOpenSelected() As Boolean
        Dim blnResult As Boolean = False
        Dim lvw As ListView = GetCurrentListView()
        If lvw Is Nothing Then
            Return blnResult
        End If
        If lvw.SelectedItems.Count > 0 Then
            If lvw.SelectedItems(0).Tag IsNot Nothing AndAlso lvw.SelectedItems(0).Tag.ToString().ToLower().StartsWith("") Then
                blnResult = True
            End If
        End If
        Return blnResult
    End Function

    ''' <summary>
    ''' Every thread that is not Stopped is aborted, and messages are pumped after each abort. The
    ''' inner Try means one failed abort does not skip the rest. The dictionary is cleared even for
    ''' threads that were already stopped.
    ''' </summary>
    Private Sub AbortAllThread()
        Dim thd As Thread
        Try
            For Each thd In mDicThreadList.Values
                If thd.ThreadState <> ThreadState.Stopped Then
                    Try
                        thd.Abort()
                        Application.DoEvents()
                    Catch ex As Exception
                    End Try
                End If
            Next
            mDicThreadList.Clear()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The entry for the current path is removed whether its thread was still running or had
    ''' already stopped.
    ''' </summary>
    Private Sub AbortClipBoardThread()
        Try
            If mDictClipBoardThread.ContainsKey(mCurrentSelectPath) Then
                If mDictClipBoardThread(mCurrentSelectPath).ThreadState <> ThreadState.Stopped Then
                    mDictClipBoardThread(mCurrentSelectPath).Abort()
                    mDictClipBoardThread.Remove(mCurrentSelectPath)
                    Application.DoEvents()
                End If
                mDictClipBoardThread.Remove(mCurrentSelectPath)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' FileSharing and Document share one list view; any node type not listed falls back to
    ''' mListView.
    ''' </summary>
    Public Overrides Function GetCurrentListView() As ListView
        Select Case mTreeNodeType
            Case TreeNodeType.FileSearch
                Return mListviewSearchResult
            Case TreeNodeType.MyFavorite
                Return mListviewFavorite
            Case TreeNodeType.FileSharing, TreeNodeType.Document
                Return mListviewSharing
            Case Else
                Return mListView
        End Select
    End Function

    ''' <summary>
    ''' Tries vName, then vName1, vName2 and so on, checking each on the device through one AFC
    ''' handle. For example, if "New Folder" and "New Folder1" exist, the result is "New Folder2".
    ''' </summary>
    Private Function GetUnusedName(ByVal vFolder As String, ByVal vName As String) As String
        Dim strResult As String = ""
        Dim x As Integer = 0
        Dim hAfc As IntPtr = GetAfcHandle()
        Do
            ' The counter is added with no separator, and the first try carries no number.
            strResult = vName & IIf(x = 0, "", x.ToString)
            If Not mDevice.Exists(hAfc, vFolder & "/" & strResult) Then
                Exit Do
            End If
            x += 1
        Loop
        Return strResult
    End Function

    Private Function SelectFile(ByVal vFilePath As String, ByRef vFileFilter As String, ByRef vFileName As String, Optional ByVal vMultiFiles As Boolean = False) As Boolean

    End Function

    ''' <summary>
    ''' Downloads a photo into the PC cache, at most once, by trying a chain of device paths until
    ''' one DownFromPhone call succeeds. It then loads the cached file into mImageList under the
    ''' item's name.
    ''' </summary>
    Private Sub InvertedImage(ByVal lvItem As ListViewItem, ByVal vFullPath As String, ByVal vFileExt As String)
        Dim imgPhoto As Drawing.Image
        Dim strInvertedImageName As String = Path.GetFileNameWithoutExtension(vFullPath) & ""
        Dim strInvertedImageBackupDeviceName As String = mPhotoCacheFolderOnPC & strInvertedImageName
        ' The file extension is added only when it is longer than four characters.
        Dim strInvertImagePath As String = vFullPath & "" & IIf(vFileExt.Length > 4, vFileExt, "")

        ' The existence check comes first, so a cached file skips every download; each later
        ' attempt runs only if the one before it returned False.
        If Not IO.File.Exists(strInvertedImageBackupDeviceName) AndAlso Not mDevice.DownFromPhone(strInvertImagePath, strInvertedImageBackupDeviceName) Then
            Dim strInvertImageThumbPath As String = vFullPath & ""
            If Not mDevice.DownFromPhone(strInvertImageThumbPath, strInvertedImageBackupDeviceName) Then
                Dim strInvertedImageName2 As String = vFullPath & ""
                If Not mDevice.DownFromPhone(strInvertedImageName2, strInvertedImageBackupDeviceName) Then
                    Dim strInvertedImageName3 As String = lvItem.Name & ""
                    If Not mDevice.DownFromPhone(strInvertedImageName3, strInvertedImageBackupDeviceName) Then
                        Dim strInvertImagePath2 As String = vFullPath & ""
                        If Not mDevice.DownFromPhone(strInvertImagePath2, strInvertedImageBackupDeviceName) Then
                            Dim strInvertedImageName4 As String = vFullPath & ""
                            If Not mDevice.DownFromPhone(strInvertedImageName4, strInvertedImageBackupDeviceName) Then
                                Dim strInvertImageThumbPath2 As String = vFullPath & ""
                                If Not mDevice.DownFromPhone(strInvertImageThumbPath2, strInvertedImageBackupDeviceName) Then
                                    Dim strInvertedImageName5 As String = vFullPath & "" & Path.GetFileNameWithoutExtension(vFullPath) & ""
                                    mDevice.DownFromPhone(strInvertedImageName5, strInvertedImageBackupDeviceName)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' The image is added only if the file exists and its key is missing, which avoids a
        ' duplicate key in the image list. The ImageKey is set only in LargeIcon view.
        If IO.File.Exists(strInvertedImageBackupDeviceName) AndAlso Not mImageList.Images.ContainsKey(lvItem.Name) Then
            imgPhoto = iPhonePNG.ImageFromFile(strInvertedImageBackupDeviceName)
            If Not imgPhoto Is Nothing Then
                mImageList.Images.Add(lvItem.Name, imgPhoto)
                If Me.mListView.View = View.LargeIcon Then
                    lvItem.ImageKey = lvItem.Name
                End If
            End If
        End If
    End Sub
End Class
