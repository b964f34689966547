Namespace Welmero.Components
    Partial Public Class GuiHelper
        Public Shared Function GetMouseStateImage(img As System.Drawing.Image, a1 As Integer, a2 As Integer) As System.Drawing.Image
            Return Nothing
        End Function
        Public Shared Function CreateFont(family As String, size As Single, style As System.Drawing.FontStyle) As System.Drawing.Font
            Return Nothing
        End Function
    End Class
End Namespace
