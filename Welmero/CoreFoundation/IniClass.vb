Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' Reads and writes keys of a plain-text ini file ("[section]" lines, then "key=value" lines).
    ''' A missing file, section or key reads as "".
    ''' </summary>
    Partial Public Class IniClass
        Private Shared ReadOnly _lock As New Object()

        Public Shared Function GetIniSectionKey(section As String, key As String, iniFile As String) As String
            SyncLock _lock
                If String.IsNullOrEmpty(iniFile) OrElse Not IO.File.Exists(iniFile) Then Return ""
                Dim inSection As Boolean = False
                For Each line As String In IO.File.ReadAllLines(iniFile, Text.Encoding.UTF8)
                    Dim t As String = line.Trim()
                    If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                        inSection = String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                    ElseIf inSection Then
                        Dim i As Integer = t.IndexOf("="c)
                        If i > 0 AndAlso String.Equals(t.Substring(0, i).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                            Return t.Substring(i + 1).Trim()
                        End If
                    End If
                Next
                Return ""
            End SyncLock
        End Function

        Public Shared Sub SetIniSectionKey(section As String, key As String, value As String, iniFile As String)
            SyncLock _lock
                Dim lines As New List(Of String)
                If IO.File.Exists(iniFile) Then lines.AddRange(IO.File.ReadAllLines(iniFile, Text.Encoding.UTF8))
                ' A value is kept on one line.
                Dim entry As String = key & "=" & If(value, "").Replace(vbCr, "").Replace(vbLf, "")
                Dim sectionAt As Integer = -1
                Dim insertAt As Integer = -1
                For i As Integer = 0 To lines.Count - 1
                    Dim t As String = lines(i).Trim()
                    If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                        If sectionAt >= 0 Then Exit For
                        If String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase) Then
                            sectionAt = i
                            insertAt = i + 1
                        End If
                    ElseIf sectionAt >= 0 Then
                        Dim j As Integer = t.IndexOf("="c)
                        If j > 0 AndAlso String.Equals(t.Substring(0, j).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                            lines(i) = entry
                            IO.File.WriteAllLines(iniFile, lines, Text.Encoding.UTF8)
                            Return
                        End If
                        If t.Length > 0 Then insertAt = i + 1
                    End If
                Next
                If sectionAt < 0 Then
                    lines.Add("[" & section & "]")
                    lines.Add(entry)
                Else
                    lines.Insert(insertAt, entry)
                End If
                Dim dir As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(iniFile))
                If Not IO.Directory.Exists(dir) Then IO.Directory.CreateDirectory(dir)
                IO.File.WriteAllLines(iniFile, lines, Text.Encoding.UTF8)
            End SyncLock
        End Sub
    End Class
End Namespace
