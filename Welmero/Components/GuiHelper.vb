Namespace Welmero.Components
    Partial Public Class GuiHelper
        ''' <summary>The image of one mouse state out of an image that holds count states side by side.</summary>
        Public Shared Function GetMouseStateImage(ByVal img As System.Drawing.Image, ByVal index As Integer, ByVal count As Integer) As System.Drawing.Image
            If img Is Nothing OrElse count <= 1 Then Return img
            Dim w As Integer = Math.Max(1, img.Width \ count)
            Dim part As New System.Drawing.Bitmap(w, img.Height)
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(part)
                g.DrawImage(img, New System.Drawing.Rectangle(0, 0, w, img.Height), New System.Drawing.Rectangle(w * index, 0, w, img.Height), System.Drawing.GraphicsUnit.Pixel)
            End Using
            Return part
        End Function

        Public Shared Function CreateFont(ByVal family As String, ByVal size As Single, ByVal style As System.Drawing.FontStyle) As System.Drawing.Font
            Return New System.Drawing.Font(family, size, style)
        End Function
    End Class
End Namespace
