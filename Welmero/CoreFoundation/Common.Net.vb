Imports System.Net

Namespace Welmero.CoreFoundation
    Partial Public Class Common
        ''' <summary>GETs a page as text; a failed request gives "" (callers test Length).</summary>
        Public Shared Function GetContentStringFromUrl(url As String, encoding As System.Text.Encoding, timeout As Integer) As String
            Try
                Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                request.Timeout = timeout
                request.ReadWriteTimeout = timeout
                request.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate
                Using response As WebResponse = request.GetResponse()
                    Using reader As New IO.StreamReader(response.GetResponseStream(), encoding)
                        Return reader.ReadToEnd()
                    End Using
                End Using
            Catch ex As Exception
                Return String.Empty
            End Try
        End Function
    End Class
End Namespace
