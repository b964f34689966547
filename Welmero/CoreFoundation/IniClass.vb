Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' Reads and writes a plain-text ini file: "[section]" lines and "key=value" lines under them.
    ''' </summary>
    Partial Public Class IniClass
        Private Shared ReadOnly _lock As New Object()

        ''' <summary>The value of the key in the section, or "" when the file, section or key is missing.</summary>
        Public Shared Function GetIniSectionKey(ByVal section As String, ByVal key As String, ByVal iniFile As String) As String
            SyncLock _lock
                If String.IsNullOrEmpty(iniFile) OrElse Not IO.File.Exists(iniFile) Then Return ""
                Dim current As String = Nothing
                For Each line As String In IO.File.ReadAllLines(iniFile, Text.Encoding.UTF8)
                    Dim t As String = line.Trim()
                    If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                        current = t.Substring(1, t.Length - 2)
                    ElseIf String.Equals(current, section, StringComparison.OrdinalIgnoreCase) Then
                        Dim i As Integer = t.IndexOf("="c)
                        If i > 0 AndAlso String.Equals(t.Substring(0, i).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                            Return t.Substring(i + 1).Trim()
                        End If
                    End If
                Next
                Return ""
            End SyncLock
        End Function

        ''' <summary>Stores the value under the key in the section, creating the file, section or key.</summary>
        Public Shared Sub SetIniSectionKey(ByVal section As String, ByVal key As String, ByVal value As String, ByVal iniFile As String)
            SyncLock _lock
                Dim lines As New List(Of String)
                If IO.File.Exists(iniFile) Then lines.AddRange(IO.File.ReadAllLines(iniFile, Text.Encoding.UTF8))
                Dim current As String = Nothing, sectionEnd As Integer = -1, done As Boolean = False
                For i As Integer = 0 To lines.Count - 1
                    Dim t As String = lines(i).Trim()
                    If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                        current = t.Substring(1, t.Length - 2)
                        If String.Equals(current, section, StringComparison.OrdinalIgnoreCase) Then sectionEnd = i + 1
                    ElseIf String.Equals(current, section, StringComparison.OrdinalIgnoreCase) Then
                        Dim p As Integer = t.IndexOf("="c)
                        If t.Length > 0 Then sectionEnd = i + 1
                        If p > 0 AndAlso String.Equals(t.Substring(0, p).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                            lines(i) = key & "=" & value
                            done = True
                            Exit For
                        End If
                    End If
                Next
                If Not done Then
                    If sectionEnd < 0 Then
                        lines.Add("[" & section & "]")
                        lines.Add(key & "=" & value)
                    Else
                        lines.Insert(sectionEnd, key & "=" & value)
                    End If
                End If
                Dim dir As String = IO.Path.GetDirectoryName(iniFile)
                If dir.Length > 0 AndAlso Not IO.Directory.Exists(dir) Then IO.Directory.CreateDirectory(dir)
                IO.File.WriteAllLines(iniFile, lines.ToArray(), Text.Encoding.UTF8)
            End SyncLock
        End Sub
    End Class
End Namespace
