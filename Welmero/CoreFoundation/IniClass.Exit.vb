Imports System.IO

Namespace Welmero.CoreFoundation
    Partial Public Class IniClass
        ''' <summary>Writes key=value into [section] of the plain-text ini file, adding the section or key when missing.</summary>
        Public Shared Sub SetIniSectionKey(section As String, key As String, value As String, iniFile As String)
            Dim lines As New List(Of String)
            If File.Exists(iniFile) Then lines.AddRange(File.ReadAllLines(iniFile))
            Dim inSection As Boolean = False, sectionEnd As Integer = -1
            For i As Integer = 0 To lines.Count - 1
                Dim t As String = lines(i).Trim()
                If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                    If inSection Then Exit For
                    inSection = String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                    If inSection Then sectionEnd = i + 1
                ElseIf inSection Then
                    Dim eq As Integer = t.IndexOf("="c)
                    If eq > 0 AndAlso String.Equals(t.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                        lines(i) = key & "=" & value
                        File.WriteAllLines(iniFile, lines)
                        Return
                    End If
                    If t <> "" Then sectionEnd = i + 1
                End If
            Next
            If sectionEnd < 0 Then
                lines.Add("[" & section & "]")
                sectionEnd = lines.Count
            End If
            lines.Insert(sectionEnd, key & "=" & value)
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(iniFile)))
            File.WriteAllLines(iniFile, lines)
        End Sub
    End Class
End Namespace
