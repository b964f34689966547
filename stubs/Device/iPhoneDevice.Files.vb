' Stand-in for the device library's file access (AFC and house-arrest handles) of a connected iPhone.
' A device is a folder (DeviceFolder); a handle stands for a root folder inside it: the default handle for
' the folder's "Media" subfolder, an app's handles for the app's folder (GetAppFolder) or its Documents
' subfolder. Device paths are "/"-separated and relative to the handle's root.
Imports System.IO

Namespace Welmero.Device
    Partial Public Class iPhoneDevice
        Private Shared ReadOnly mHandles As New Dictionary(Of IntPtr, String)
        Private Shared mNextHandle As Integer

        ''' <summary>The device's well-known folders, as device paths.</summary>
        Public Property iPath As New iPhonePath()

        Private Shared Function OpenHandle(root As String) As IntPtr
            SyncLock mHandles
                For Each kv As KeyValuePair(Of IntPtr, String) In mHandles
                    If kv.Value = root Then Return kv.Key
                Next
                mNextHandle += 1
                Dim h As New IntPtr(mNextHandle)
                mHandles(h) = root
                Return h
            End SyncLock
        End Function

        Public ReadOnly Property DefaultAfcHandle As IntPtr
            Get
                Return OpenHandle(Path.GetFullPath(Path.Combine(DeviceFolder, "Media")))
            End Get
        End Property

        ''' <summary>Without an identifier the default handle; with one the app's folder or its Documents; IntPtr.Zero for an unknown app.</summary>
        Public Function GetAfcByFileSharing(Optional identifier As String = Nothing, Optional type As HouseArrestType = HouseArrestType.VendContainer) As IntPtr
            If String.IsNullOrEmpty(identifier) Then Return DefaultAfcHandle
            Dim folder As String = GetAppFolder(identifier)
            If Not Directory.Exists(folder) Then Return IntPtr.Zero
            If type = HouseArrestType.Documents Then folder = Path.Combine(folder, "Documents")
            Return OpenHandle(Path.GetFullPath(folder))
        End Function

        ''' <summary>Maps a device path under a handle to a local path; Nothing for a bad handle or a path leaving the root.</summary>
        Private Function LocalPath(afcHandle As IntPtr, devicePath As String) As String
            Dim root As String = Nothing
            SyncLock mHandles
                If Not mHandles.TryGetValue(afcHandle, root) Then Return Nothing
            End SyncLock
            Dim rel As String = (devicePath & "").Replace("\", "/").Trim("/"c)
            Dim full As String = Path.GetFullPath(If(rel.Length = 0, root, Path.Combine(root, rel)))
            If full <> root AndAlso Not full.StartsWith(root.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar) Then Return Nothing
            Return full
        End Function

        Public Function GetFiles(path As String, a1 As Boolean) As String()
            Return GetFiles(DefaultAfcHandle, path, a1)
        End Function

        ''' <summary>Entry names of a device folder, an empty array when it is no folder.</summary>
        Public Function GetFiles(afcHandle As IntPtr, path As String, a2 As Boolean) As String()
            Dim local As String = LocalPath(afcHandle, path)
            If local Is Nothing OrElse Not Directory.Exists(local) Then Return New String() {}
            Dim names As New List(Of String)
            For Each entry As String In Directory.GetFileSystemEntries(local)
                names.Add(IO.Path.GetFileName(entry))
            Next
            names.Sort(StringComparer.Ordinal)
            Return names.ToArray()
        End Function

        Public Function IsDirectory(afcHandle As IntPtr, path As String) As Boolean
            Dim info As iPhoneFileInfo = Nothing
            Return IsDirectory(afcHandle, path, info)
        End Function

        Public Function IsDirectory(path As String, ByRef info As iPhoneFileInfo) As Boolean
            Return IsDirectory(DefaultAfcHandle, path, info)
        End Function

        ''' <summary>True for a folder; info is Nothing when the path does not exist.</summary>
        Public Function IsDirectory(afcHandle As IntPtr, path As String, ByRef info As iPhoneFileInfo) As Boolean
            info = Nothing
            Dim local As String = LocalPath(afcHandle, path)
            If local Is Nothing Then Return False
            If Directory.Exists(local) Then
                info = New iPhoneFileInfo With {.isDirectory = True, .st_mtime = Directory.GetLastWriteTime(local), .st_size = 0}
                Return True
            End If
            If File.Exists(local) Then
                Dim fi As New FileInfo(local)
                info = New iPhoneFileInfo With {.isDirectory = False, .st_mtime = fi.LastWriteTime, .st_size = fi.Length}
            End If
            Return False
        End Function

        Public Function Exists(path As String) As Boolean
            Return Exists(DefaultAfcHandle, path)
        End Function

        Public Function Exists(afcHandle As IntPtr, path As String) As Boolean
            Dim local As String = LocalPath(afcHandle, path)
            Return local IsNot Nothing AndAlso (File.Exists(local) OrElse Directory.Exists(local))
        End Function

        Public Function HasDirectories(path As String, a1 As String()) As Boolean
            Dim local As String = LocalPath(DefaultAfcHandle, path)
            If local Is Nothing OrElse Not Directory.Exists(local) Then Return False
            For Each d As String In Directory.GetDirectories(local)
                If a1 Is Nothing OrElse Array.IndexOf(a1, IO.Path.GetFileName(d)) < 0 Then Return True
            Next
            Return False
        End Function

        ''' <summary>POSIX parent: "/" for a top-level item.</summary>
        Public Function GetDirectoryName(a0 As String) As String
            Dim p As String = (a0 & "").Replace("\", "/").TrimEnd("/"c)
            Dim i As Integer = p.LastIndexOf("/"c)
            If i <= 0 Then Return "/"
            Return p.Substring(0, i)
        End Function

        Public Function FormatToMobilePath(path As String) As String
            Return (path & "").Replace("\", "/")
        End Function

        Public Sub CreateDirectoryByAFC(path As String)
            CreateDirectory(DefaultAfcHandle, path)
        End Sub

        Public Sub CreateDirectory(afcHandle As IntPtr, path As String)
            Dim local As String = LocalPath(afcHandle, path)
            If local IsNot Nothing Then Directory.CreateDirectory(local)
        End Sub

        ''' <summary>Moves a file or folder; a file replaces a file of the new name, as on the device. False when it can't.</summary>
        Public Function Rename(afcHandle As IntPtr, oldPath As String, newPath As String) As Boolean
            Dim src As String = LocalPath(afcHandle, oldPath)
            Dim dst As String = LocalPath(afcHandle, newPath)
            If src Is Nothing OrElse dst Is Nothing Then Return False
            If src = dst Then Return True
            Try
                If Directory.Exists(src) Then
                    Directory.Move(src, dst)
                ElseIf File.Exists(dst) Then
                    File.Replace(src, dst, Nothing)
                Else
                    File.Move(src, dst)
                End If
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Return False
            End Try
            Return True
        End Function

        Public Sub DeleteFile(afcHandle As IntPtr, path As String)
            Dim local As String = LocalPath(afcHandle, path)
            If local IsNot Nothing AndAlso File.Exists(local) Then File.Delete(local)
        End Sub

        ''' <summary>Deletes depth first, telling the callback of each entry; stops when the callback sets Cancel.</summary>
        Public Sub DeleteFolder(afcHandle As IntPtr, path As String, a2 As Boolean, callback As FileDeleteHandler)
            Dim local As String = LocalPath(afcHandle, path)
            If local Is Nothing OrElse Not Directory.Exists(local) Then Return
            DeleteLocalFolder(local, (path & "").TrimEnd("/"c), callback)
        End Sub

        Private Function DeleteLocalFolder(local As String, devicePath As String, callback As FileDeleteHandler) As Boolean
            For Each entry As String In Directory.GetFileSystemEntries(local)
                Dim child As String = devicePath & "/" & Path.GetFileName(entry)
                If Directory.Exists(entry) Then
                    If Not DeleteLocalFolder(entry, child, callback) Then Return False
                Else
                    If Not Notify(child, callback) Then Return False
                    File.Delete(entry)
                End If
            Next
            If Not Notify(devicePath, callback) Then Return False
            Directory.Delete(local)
            Return True
        End Function

        Private Function Notify(devicePath As String, callback As FileDeleteHandler) As Boolean
            If callback Is Nothing Then Return True
            Dim e As New FileDeleteEventArgs With {.FilePath = devicePath}
            callback(e)
            Return Not e.Cancel
        End Function

        Public Function DownFromPhone(devicePath As String, localPath As String) As Boolean
            Return DownFromPhone(DefaultAfcHandle, devicePath, localPath)
        End Function

        ''' <summary>Copies a device file, or a folder with its contents, to localPath; False when the source is missing.</summary>
        Public Function DownFromPhone(afcHandle As IntPtr, devicePath As String, localPath As String) As Boolean
            Dim src As String = Me.LocalPath(afcHandle, devicePath)
            If src Is Nothing Then Return False
            If Directory.Exists(src) Then
                Directory.CreateDirectory(localPath)
                For Each name As String In GetFiles(afcHandle, devicePath, True)
                    If Not DownFromPhone(afcHandle, devicePath.TrimEnd("/"c) & "/" & name, Path.Combine(localPath, name)) Then Return False
                Next
                Return True
            End If
            If Not File.Exists(src) Then Return False
            Dim dir As String = Path.GetDirectoryName(localPath)
            If dir.Length > 0 Then Directory.CreateDirectory(dir)
            File.Copy(src, localPath, True)
            File.SetLastWriteTime(localPath, File.GetLastWriteTime(src))
            Return True
        End Function

        Public Function GetFile(afcHandle As IntPtr, devicePath As String, localPath As String) As Boolean
            Return DownFromPhone(afcHandle, devicePath, localPath)
        End Function

        ''' <summary>Copies a local file, or a folder with its contents, to devicePath; False when it can't.</summary>
        Public Function CopyToPhone(afcHandle As IntPtr, localPath As String, devicePath As String) As Boolean
            Dim dst As String = Me.LocalPath(afcHandle, devicePath)
            If dst Is Nothing Then Return False
            If Directory.Exists(localPath) Then
                Directory.CreateDirectory(dst)
                For Each entry As String In Directory.GetFileSystemEntries(localPath)
                    If Not CopyToPhone(afcHandle, entry, devicePath.TrimEnd("/"c) & "/" & Path.GetFileName(entry)) Then Return False
                Next
                Return True
            End If
            If Not File.Exists(localPath) Then Return False
            Directory.CreateDirectory(Path.GetDirectoryName(dst))
            File.Copy(localPath, dst, True)
            Return True
        End Function

        Public Function CacheExists(devicePath As String, localPath As String) As Boolean
            Dim src As String = Me.LocalPath(DefaultAfcHandle, devicePath)
            If src Is Nothing OrElse Not File.Exists(src) OrElse Not File.Exists(localPath) Then Return False
            Return New FileInfo(src).Length = New FileInfo(localPath).Length AndAlso File.GetLastWriteTime(src) = File.GetLastWriteTime(localPath)
        End Function

        Public Function FileSize(remoteFile As String) As Long
            Dim info As iPhoneFileInfo = Nothing
            IsDirectory(remoteFile, info)
            Return If(info Is Nothing, 0L, info.st_size)
        End Function
    End Class
End Namespace
