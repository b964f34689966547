Namespace Welmero.Components
    Partial Public Class tbCheckBox
        Inherits System.Windows.Forms.CheckBox
        Public Property tbSplit As String
        Public Property tbToolTip As String
        Public Property ForeColor_Checked As System.Drawing.Color
        Public Property tbAdriftIconWhenHover As Boolean
        Public Property tbAutoSize As Boolean
        Public Property tbAutoSizeEx As Boolean
        Public Property tbIconChecked As System.Drawing.Image
        Public Property tbIconCheckedMouseDown As System.Drawing.Image
        Public Property tbIconCheckedMouseHover As System.Drawing.Image
        Public Property tbIconCheckedMouseLeave As System.Drawing.Image
        Public Property tbIconCheckedState As Welmero.Components.ImageState
        Public Property tbIconHoldPlace As Boolean
        Public Property tbIconImageAlign As System.Drawing.ContentAlignment
        Public Property tbIconPlaceText As Integer
        Public Property tbIconUnChecked As System.Drawing.Image
        Public Property tbIconUnCheckedMouseDown As System.Drawing.Image
        Public Property tbIconUnCheckedMouseHover As System.Drawing.Image
        Public Property tbIconUnCheckedMouseLeave As System.Drawing.Image
        Public Property tbIconUnCheckedState As Welmero.Components.ImageState
        Public Property tbImageBackground As System.Drawing.Image
        Public Property tbImageBackgroundState As Welmero.Components.ImageState
        Public Property tbImageCheckedMouseDown As System.Drawing.Image
        Public Property tbImageCheckedMouseHover As System.Drawing.Image
        Public Property tbImageCheckedMouseLeave As System.Drawing.Image
        Public Property tbImageUnCheckedMouseDown As System.Drawing.Image
        Public Property tbImageUnCheckedMouseHover As System.Drawing.Image
        Public Property tbImageUnCheckedMouseLeave As System.Drawing.Image
        Public Property tbReadOnly As Boolean
        Public Property tbShadow As Boolean
        Public Property tbShadowColor As System.Drawing.Color
        Public Property tbShadowOffset As System.Drawing.Point
        Public Sub New()
        End Sub
    End Class
End Namespace
