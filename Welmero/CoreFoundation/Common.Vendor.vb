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

        ''' <summary>Opens a web address, file or folder with the system's default program; a blank one opens nothing.</summary>
        Public Shared Sub OpenExplorer(a0 As String)
            If String.IsNullOrEmpty(a0) Then Return
            Try
                Process.Start(New ProcessStartInfo(a0) With {.UseShellExecute = True})
            Catch ex As Exception
                LogException(ex.ToString())
            End Try
        End Sub

        ''' <summary>The open form of type a0, or Nothing.</summary>
        Public Shared Function CheckFormExist(a0 As System.Type) As System.Windows.Forms.Form
            For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                If frm.GetType() Is a0 Then Return frm
            Next
            Return Nothing
        End Function
    End Class
End Namespace
