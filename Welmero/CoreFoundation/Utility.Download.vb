Namespace Welmero.CoreFoundation
    Partial Public Class Utility
        ''' <summary>A size in bytes as text: 512B, 1.5KB, 2.25MB, 1.02GB.</summary>
        Public Shared Function FormatFileSize(size As Long) As String
            Dim units As String() = {"B", "KB", "MB", "GB", "TB"}
            Dim value As Double = size
            Dim unit As Integer = 0
            Do While value >= 1024 AndAlso unit < units.Length - 1
                value /= 1024
                unit += 1
            Loop
            Return If(unit = 0, size & units(0), value.ToString("0.##", Globalization.CultureInfo.InvariantCulture) & units(unit))
        End Function

        ''' <summary>
        ''' The value of key in a query ("a=1&amp;path=http%3A%2F%2F..."), or in the part after "?" of a
        ''' link, URL-decoded in charset (UTF-8 when none); "" when the key is not there. With
        ''' decode False the value stays as written.
        ''' </summary>
        Public Shared Function GetParamValueFromQuery(key As String, query As String, charset As Object, Optional decode As Object = True) As String
            If String.IsNullOrEmpty(query) Then Return ""
            Dim q As String = If(query.Contains("?"), query.Substring(query.IndexOf("?"c) + 1), query)
            For Each pair As String In q.Split("&"c)
                Dim i As Integer = pair.IndexOf("="c)
                If i < 0 OrElse String.Compare(pair.Substring(0, i), key, True) <> 0 Then Continue For
                Dim value As String = pair.Substring(i + 1)
                If decode IsNot Nothing AndAlso Not CBool(decode) Then Return value
                Dim enc As Text.Encoding = Text.Encoding.UTF8
                Try
                    If Not String.IsNullOrEmpty(CStr(charset)) Then enc = Text.Encoding.GetEncoding(CStr(charset))
                Catch ex As Exception
                End Try
                Return System.Web.HttpUtility.UrlDecode(value, enc)
            Next
            Return ""
        End Function
    End Class
End Namespace
