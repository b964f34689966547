Namespace Welmero.CoreFoundation
    ''' <summary>Loads app icons. A file the image reader cannot read (e.g. an Apple-crushed PNG) gives Nothing.</summary>
    Partial Public Class iPhonePNG
        Public Shared Function ImageFromFile(path As String) As System.Drawing.Image
            Try
                If Not System.IO.File.Exists(path) Then Return Nothing
                Return ImageFromBytes(System.IO.File.ReadAllBytes(path))
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Shared Function ImageFromBytes(data As Byte()) As System.Drawing.Image
            If data Is Nothing OrElse data.Length = 0 Then Return Nothing
            Try
                Using ms As New System.IO.MemoryStream(data), img As System.Drawing.Image = System.Drawing.Image.FromStream(ms)
                    Return New System.Drawing.Bitmap(img)
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
