Imports System.IO
Imports System.Net

Namespace Welmero.CoreFoundation
    Partial Public Class Common
        ''' <summary>The body of a GET of a0 decoded with a1, waiting at most a2 ms; "" when it fails.</summary>
        Public Shared Function GetContentStringFromUrl(a0 As String, a1 As System.Text.Encoding, a2 As Integer) As String
            Try
                Dim request As HttpWebRequest = CType(WebRequest.Create(a0), HttpWebRequest)
                request.Timeout = a2
                request.ReadWriteTimeout = a2
                Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream(), a1)
                    Return reader.ReadToEnd()
                End Using
            Catch ex As Exception
                LogException(ex.ToString())
                Return ""
            End Try
        End Function

        ''' <summary>Address of the core module's version service (a setting, see WebUrl.CoreVersion).</summary>
        Public Shared ReadOnly Property REQ_GET_VERSION_URL_PREFIX As String
            Get
                Return WebUrl.CoreVersion
            End Get
        End Property
    End Class
End Namespace
