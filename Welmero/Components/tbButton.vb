Namespace Welmero.Components
    Partial Public Class tbButton
        Inherits System.Windows.Forms.Control

        Public Sub New()
            SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor Or System.Windows.Forms.ControlStyles.UserPaint Or System.Windows.Forms.ControlStyles.AllPaintingInWmPaint Or System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        ''' <summary>Draws the first state of the background image, the icon and the text.</summary>
        Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            Dim bg As System.Drawing.Image = GuiHelper.GetMouseStateImage(Me.tbBackgroundImage, 0, CInt(Me.tbBackgroundImageState) + 1)
            If bg IsNot Nothing Then e.Graphics.DrawImage(bg, Me.ClientRectangle)
            Dim x As Integer = 0
            If Me.tbIconImage IsNot Nothing Then
                e.Graphics.DrawImage(Me.tbIconImage, 0, (Me.Height - Me.tbIconImage.Height) \ 2)
                x = Me.tbIconImage.Width + Me.tbIconPlaceText
            End If
            Dim txt As String = If(String.IsNullOrEmpty(Me.Text), Me.tbText, Me.Text)
            If Not String.IsNullOrEmpty(txt) Then
                System.Windows.Forms.TextRenderer.DrawText(e.Graphics, txt, Me.Font, New System.Drawing.Rectangle(x, 0, Me.Width - x, Me.Height), If(Me.Enabled, Me.ForeColor, System.Drawing.SystemColors.GrayText), System.Windows.Forms.TextFormatFlags.HorizontalCenter Or System.Windows.Forms.TextFormatFlags.VerticalCenter)
            End If
        End Sub
        ''' <summary>The text is drawn by OnPaint: a new text is drawn at once.</summary>
        Protected Overrides Sub OnTextChanged(e As System.EventArgs)
            MyBase.OnTextChanged(e)
            Me.Invalidate()
        End Sub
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
        ''' <summary>The button's Text under the name the program sets.</summary>
        Public Property tbButtonText As String
            Get
                Return Me.Text
            End Get
            Set(value As String)
                Me.Text = value
            End Set
        End Property
    End Class
End Namespace
