Namespace Welmero.CoreFoundation
    Partial Public Class Common
        ''' <summary>An image read from a file without keeping the file open; Nothing when it is no image.</summary>
        Public Shared Function ImageFromFile(a0 As String) As System.Drawing.Image
            Try
                Return System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(a0)))
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>The text cut to a1 characters, with "..." in place of the rest when a2 is set.</summary>
        Public Shared Function StringFormat(a0 As String, a1 As Integer, a2 As Boolean) As String
            If a0 Is Nothing OrElse a0.Length <= a1 Then Return a0
            Return a0.Substring(0, a1) & If(a2, "...", "")
        End Function
    End Class
End Namespace
