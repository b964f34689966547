Imports System.IO
Imports System.IO.Compression

Namespace Welmero.CoreFoundation
    Partial Public Class Utility
        ''' <summary>Unpacks the zip a0 into the folder a1 (files overwritten); the number of files unpacked, 0 on failure.</summary>
        Public Shared Function unzip(a0 As String, a1 As String) As Integer
            Dim count As Integer = 0
            Try
                Dim root As String = Path.GetFullPath(a1)
                Using zip As ZipArchive = ZipFile.OpenRead(a0)
                    For Each entry As ZipArchiveEntry In zip.Entries
                        If entry.Name = "" Then Continue For
                        Dim target As String = Path.GetFullPath(Path.Combine(root, entry.FullName))
                        If Not target.StartsWith(root) Then Continue For
                        Directory.CreateDirectory(Path.GetDirectoryName(target))
                        entry.ExtractToFile(target, True)
                        count += 1
                    Next
                End Using
            Catch ex As Exception
                Common.LogException(ex.ToString())
            End Try
            Return count
        End Function
    End Class
End Namespace
