Imports System.IO
Imports System.IO.Compression

Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' The program's own update: a package (zip) is unpacked into an update folder, then its files
    ''' replace those of the program's folder.
    ''' </summary>
    Partial Public Class LiveUpdateHelper
        ''' <summary>Unpacks the entries of the package whose names end with one of files (a blank name takes every entry).</summary>
        Public Shared Sub ExtractFiles(frameFolder As String, upFolder As String, files As String())
            Directory.CreateDirectory(upFolder)
            Using zip As ZipArchive = ZipFile.OpenRead(frameFolder)
                For Each entry As ZipArchiveEntry In zip.Entries
                    If entry.Name = "" Then Continue For
                    If files IsNot Nothing AndAlso Not files.Any(Function(f) entry.FullName.EndsWith(If(f, ""), StringComparison.OrdinalIgnoreCase)) Then Continue For
                    Dim target As String = Path.GetFullPath(Path.Combine(upFolder, entry.FullName))
                    If Not target.StartsWith(Path.GetFullPath(upFolder)) Then Continue For
                    Directory.CreateDirectory(Path.GetDirectoryName(target))
                    entry.ExtractToFile(target, True)
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Puts the unpacked files of upFolder in place of the program's files beside parentProcess
        ''' (the program's path), then removes the package and the update folder.
        ''' </summary>
        Public Shared Sub StartLiveUpdateExe(frameFolder As String, upFolder As String, parentProcess As String, a3 As String)
            Dim appDir As String = Path.GetDirectoryName(parentProcess)
            If Directory.Exists(upFolder) Then
                For Each f In Directory.GetFiles(upFolder, "*", SearchOption.AllDirectories)
                    Dim target As String = Path.Combine(appDir, f.Substring(upFolder.TrimEnd(Path.DirectorySeparatorChar).Length + 1))
                    Directory.CreateDirectory(Path.GetDirectoryName(target))
                    ' A file in use may not be overwritten, but may be moved aside (so may a running
                    ' program's own files); the new one then takes its name.
                    If File.Exists(target) Then
                        Dim old As String = target & ".old"
                        If File.Exists(old) Then File.Delete(old)
                        File.Move(target, old)
                    End If
                    File.Copy(f, target)
                Next
                Directory.Delete(upFolder, True)
            End If
            If File.Exists(frameFolder) Then File.Delete(frameFolder)
        End Sub

        ''' <summary>True when the program's folder can take an update.</summary>
        Public Shared ReadOnly Property LiveUpdateExist As Boolean
            Get
                Try
                    Dim probe As String = Path.Combine(Folder.AppFolder, "." & Guid.NewGuid().ToString("N"))
                    File.WriteAllText(probe, "")
                    File.Delete(probe)
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End Get
        End Property
    End Class
End Namespace
