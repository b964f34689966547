Imports System.Net

Namespace Welmero.CoreFoundation
    ''' <summary>Reports to the vendor's report service (addresses: WebUrl.Report*).</summary>
    Partial Public Class HtmlHelper
        ''' <summary>Posts the recorded installs, one line each; True only when the service accepted them.</summary>
        Public Shared Function UploadObroTorSoftInstall(a0 As Object) As Boolean
            Dim lines As New List(Of String)
            For Each item As Object In CType(a0, IEnumerable)
                If TypeOf item Is DataRow Then
                    lines.Add(String.Join(vbTab, CType(item, DataRow).ItemArray.Select(Function(v) Convert.ToString(v))))
                Else
                    lines.Add(Convert.ToString(item))
                End If
            Next
            Return Post(WebUrl.ReportSoftInstall, String.Join(vbLf, lines))
        End Function

        ''' <summary>Posts an error text with its kind.</summary>
        Public Shared Sub UploadBugLog(a0 As HtmlHelper.ErrorType, a1 As String, a2 As String)
            Post(WebUrl.ReportBugLog, CInt(a0).ToString() & vbTab & a1 & vbTab & a2)
        End Sub

        ''' <summary>Posts an app with the real address it was downloaded from.</summary>
        Public Shared Sub UploadObroTorSoftDownloadUrl(a0 As FileSharingPackageInfo, a1 As String)
            Post(WebUrl.ReportSoftDownloadUrl, a0.Identifier & vbTab & a0.Name & vbTab & a0.Version & vbTab & a1)
        End Sub

        ''' <summary>True when the service at url answered the post with success; a blank address sends nothing.</summary>
        Private Shared Function Post(url As String, body As String) As Boolean
            If String.IsNullOrEmpty(url) Then Return False
            Try
                Using client As New WebClient()
                    client.Encoding = Text.Encoding.UTF8
                    client.Headers(HttpRequestHeader.ContentType) = "text/plain; charset=utf-8"
                    client.UploadString(url, "POST", body)
                End Using
                Return True
            Catch ex As Exception
                Common.LogException(ex.ToString())
                Return False
            End Try
        End Function
    End Class
End Namespace
