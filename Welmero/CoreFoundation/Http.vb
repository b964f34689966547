Imports System.IO
Imports System.Net

Namespace Welmero.CoreFoundation
    ''' <summary>Downloads a file over HTTP and asks a file's size.</summary>
    Partial Public Class Http
        Public Property Timeout As Integer = 40000

        ''' <summary>Downloads url into file; True when the whole body arrived.</summary>
        Public Function DownLoadFile(url As String, file As String) As Boolean
            Try
                Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                request.Timeout = Timeout
                request.ReadWriteTimeout = Timeout
                Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                    Dim length As Long = response.ContentLength
                    Dim received As Long = 0
                    Using input As Stream = response.GetResponseStream(), output As New FileStream(file, FileMode.Create, FileAccess.Write)
                        Dim buffer(65535) As Byte
                        Do
                            Dim n As Integer = input.Read(buffer, 0, buffer.Length)
                            If n <= 0 Then Exit Do
                            output.Write(buffer, 0, n)
                            received += n
                        Loop
                    End Using
                    Return length < 0 OrElse received = length
                End Using
            Catch ex As Exception
                Common.LogException(ex.ToString())
                Return False
            End Try
        End Function

        ''' <summary>The size the server gives for url, or -1 when it gives none.</summary>
        Public Function GetDownloadFileSize(url As String) As Long
            Try
                Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                request.Method = "HEAD"
                request.Timeout = Timeout
                Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                    Return response.ContentLength
                End Using
            Catch ex As Exception
                Return -1
            End Try
        End Function

        Public Sub New()
        End Sub
    End Class
End Namespace
