Imports System.Reflection
Imports System.Text.RegularExpressions

Namespace Welmero.CoreFoundation
    Partial Public Class Utility
        ''' <summary>
        ''' The net disk of an address, by the patterns NetDisk115, NetDiskXunlei and NetDiskDbank of
        ''' the rules file; any other address is Other.
        ''' </summary>
        Public Shared Function CheckUrlIsNetDisk(url As String) As NetDiskSource
            If String.IsNullOrEmpty(url) Then Return NetDiskSource.Other
            For Each kv As KeyValuePair(Of String, NetDiskSource) In {
                    New KeyValuePair(Of String, NetDiskSource)("NetDisk115", NetDiskSource.netDisk_115),
                    New KeyValuePair(Of String, NetDiskSource)("NetDiskXunlei", NetDiskSource.netDisk_Xunlei),
                    New KeyValuePair(Of String, NetDiskSource)("NetDiskDbank", NetDiskSource.netDisk_Dbank)}
                Dim pattern As String = GetRules115Value(kv.Key)
                If pattern.Length > 0 AndAlso Regex.IsMatch(url, pattern, RegexOptions.IgnoreCase) Then Return kv.Value
            Next
            Return NetDiskSource.Other
        End Function

        Private Shared _rules115 As Dictionary(Of String, String)

        ''' <summary>
        ''' The rules file Rules115.ini beside the program (shipped with the core module): lines
        ''' "key=value", "#" starts a comment. "{Server}" in a value stands for the 115 server
        ''' address: the environment variable OBROTOR_SERVER115, else the file's own Server key.
        ''' </summary>
        Public Shared Function GetRules115() As Dictionary(Of String, String)
            If _rules115 Is Nothing Then
                Dim rules As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Dim folder As String = Welmero.CoreFoundation.Folder.AppFolder
                If String.IsNullOrEmpty(folder) Then folder = IO.Path.GetDirectoryName(GetType(Utility).Assembly.Location)
                Dim file As String = IO.Path.Combine(folder, "Rules115.ini")
                If IO.File.Exists(file) Then
                    For Each line As String In IO.File.ReadAllLines(file, System.Text.Encoding.UTF8)
                        Dim i As Integer = line.IndexOf("="c)
                        If line.TrimStart().StartsWith("#") OrElse i <= 0 Then Continue For
                        rules(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
                    Next
                End If
                Dim server As String = Environment.GetEnvironmentVariable("OBROTOR_SERVER115")
                If String.IsNullOrEmpty(server) Then server = If(rules.ContainsKey("Server"), rules("Server"), "")
                For Each key As String In New List(Of String)(rules.Keys)
                    rules(key) = rules(key).Replace("{Server}", server.TrimEnd("/"c))
                Next
                _rules115 = rules
            End If
            Return _rules115
        End Function

        Public Shared Function GetRules115Value(key As String) As String
            Dim value As String = Nothing
            If GetRules115().TryGetValue(key, value) Then Return value
            Return String.Empty
        End Function

    End Class
End Namespace
