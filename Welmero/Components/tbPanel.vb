Namespace Welmero.Components
    Partial Public Class tbPanel
        Inherits System.Windows.Forms.Panel
        Public Property SizeMode As Welmero.Components.tbPanel.tbSizeMode
        Public Property tbBackgroundImage As System.Drawing.Image
        Public Property tbShowWatermark As Boolean
        Public Property tbSplit As String
        Public Property tbWatermark As System.Drawing.Image
        Public Property tbWatermarkAlignment As System.Drawing.ContentAlignment
        Public Property tbWatermarkLocation As System.Drawing.Point
        Public Sub New()
        End Sub
        Public Enum tbSizeMode
            StretchImage
        End Enum
    End Class
End Namespace
