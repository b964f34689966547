Namespace Welmero.Components
    Partial Public Class tbLabel
        Inherits System.Windows.Forms.Label
        Public Property tbAdriftWhenHover As Boolean
        Public Property tbAutoEllipsis As Boolean
        Public Property tbAutoSize As Boolean
        Public Property tbAutoSizeEx As Boolean
        Public Property tbIconImage As System.Drawing.Image
        Public Property tbIconImageAlign As System.Drawing.ContentAlignment
        Public Property tbIconPlaceText As Integer
        Public Property tbShadow As Boolean
        Public Property tbShadowColor As System.Drawing.Color
        Public Property tbShadowOffset As System.Drawing.Point
        Public Property tbShowScrolling As Boolean
        Public Sub New()
        End Sub
    End Class
End Namespace
