Namespace Welmero.Components
    Partial Public Class tbButton
        Inherits System.Windows.Forms.Control
        Public Property BindingForm As Object
        Public Property Selectable As Boolean
        Public Property tbAdriftIconWhenHover As Boolean
        Public Property tbAutoSize As Boolean
        Public Property tbAutoSizeEx As Boolean
        Public Property tbBackgroundImage As System.Drawing.Image
        Public Property tbBackgroundImageState As Welmero.Components.ImageState
        Public Property tbBadgeNumber As Integer
        Public Property tbBadgeNumberOffset As System.Drawing.Point
        Public Property tbIconHoldPlace As Boolean
        Public Property tbIconImage As System.Drawing.Image
        Public Property tbIconImageAlign As System.Drawing.ContentAlignment
        Public Property tbIconImageState As Welmero.Components.ImageState
        Public Property tbIconMore As Boolean
        Public Property tbIconMouseDown As System.Drawing.Image
        Public Property tbIconMouseHover As System.Drawing.Image
        Public Property tbIconMouseLeave As System.Drawing.Image
        Public Property tbIconPlaceText As Integer
        Public Property tbImageMouseDown As System.Drawing.Image
        Public Property tbImageMouseHover As System.Drawing.Image
        Public Property tbImageMouseLeave As System.Drawing.Image
        Public Property tbShadow As Boolean
        Public Property tbShadowColor As System.Drawing.Color
        Public Property tbShadowOffset As System.Drawing.Point
        Public Property tbShowToolTipOnButton As Boolean
        Public Property tbSplit As String
        Public Property tbText As String
        Public Property tbTextAlign As System.Drawing.ContentAlignment
        Public Property tbTextColor As System.Drawing.Color
        Public Property tbTextColorDisable As System.Drawing.Color
        Public Property tbTextColorDown As System.Drawing.Color
        Public Property tbTextColorHover As System.Drawing.Color
        Public Property tbTextEnable As Boolean
        Public Property tbTextMouseDownPlace As Integer
        Public Property tbToolTip As String
        Public Property tbToolTipColor As System.Drawing.Color
        Public Property tbToolTipFont As System.Drawing.Font
        Public Property tbToolTipTextAlign As System.Drawing.ContentAlignment
        Public Property tbShowDropDownButton As Boolean
        Public Property tbShowDropDownMenu As Boolean
        Public Property tbShowToolTip As Boolean
        Public Property tbButtonText As String
        Public Sub New()
        End Sub
    End Class
End Namespace
