Namespace Welmero.CoreFoundation
    Partial Public Class Utility
        ''' <summary>A size in bytes as B, KB, MB or GB.</summary>
        Public Shared Function FormatFileSize(a0 As Long) As String
            Dim units As String() = {"B", "KB", "MB", "GB"}
            Dim value As Double = a0
            Dim i As Integer = 0
            Do While value >= 1024 AndAlso i < units.Length - 1
                value /= 1024
                i += 1
            Loop
            Return If(i = 0, a0 & " B", value.ToString("0.##") & " " & units(i))
        End Function

        ''' <summary>The image scaled to fit the size, keeping its proportions, centred on a transparent square.</summary>
        Public Shared Function GetThumbnail(img As System.Drawing.Image, size As System.Drawing.Size, a2 As Boolean, Optional a3 As Boolean = False) As System.Drawing.Image
            If img Is Nothing Then Return Nothing
            Dim scale As Double = Math.Min(size.Width / img.Width, size.Height / img.Height)
            If scale > 1 AndAlso Not a2 Then scale = 1
            Dim w As Integer = Math.Max(1, CInt(img.Width * scale))
            Dim h As Integer = Math.Max(1, CInt(img.Height * scale))
            Dim bmp As New System.Drawing.Bitmap(size.Width, size.Height)
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                g.DrawImage(img, (size.Width - w) \ 2, (size.Height - h) \ 2, w, h)
            End Using
            Return bmp
        End Function
    End Class
End Namespace
