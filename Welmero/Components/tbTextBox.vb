Namespace Welmero.Components
    ''' <summary>
    ''' A skinned text box: a control holding one TextBox. Text, input keys and text changes are the
    ''' inner box's; TextFormat TypeNumber lets only digits in.
    ''' </summary>
    Partial Public Class tbTextBox
        Inherits System.Windows.Forms.Control

        Protected Friend WithEvents InnerTextBox As New System.Windows.Forms.TextBox() With {.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle, .Dock = System.Windows.Forms.DockStyle.Fill}
        Public Property BorderColor As System.Drawing.Color
        Public Property BorderColorFocus As System.Drawing.Color
        Public Property BorderColorFocusIn As System.Drawing.Color
        Public Property BorderStyle As Welmero.Components.tbBorderStyle
        Public Property tbAutoTab As Welmero.Components.tbTextBox.AutoTabType
        Public Property tbMaxLength As Integer
        Public Property tbReadOnly As Welmero.Components.tbTextBox.ReadOnlyType
        Public Property tbSelMark As Boolean
        Public Property tbTextBind As String
        Public Property Tip As String
        Public Property tbAutoTabInterval As Integer
        Public Property tbShowClear As Boolean
        Public Property TextTip As String
        Public Property TextFormat As Welmero.Components.tbTextFormat

        Public Sub New()
            SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
            Me.Controls.Add(InnerTextBox)
        End Sub

        Public Overrides Property Text As String
            Get
                Return InnerTextBox.Text
            End Get
            Set(value As String)
                InnerTextBox.Text = value
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return InnerTextBox.MaxLength
            End Get
            Set(value As Integer)
                InnerTextBox.MaxLength = value
            End Set
        End Property

        Public Property Multiline As Boolean
            Get
                Return InnerTextBox.Multiline
            End Get
            Set(value As Boolean)
                InnerTextBox.Multiline = value
            End Set
        End Property

        Public Property ScrollBars As System.Windows.Forms.ScrollBars
            Get
                Return InnerTextBox.ScrollBars
            End Get
            Set(value As System.Windows.Forms.ScrollBars)
                InnerTextBox.ScrollBars = value
            End Set
        End Property

        Public Property TextAlign As System.Windows.Forms.HorizontalAlignment
            Get
                Return InnerTextBox.TextAlign
            End Get
            Set(value As System.Windows.Forms.HorizontalAlignment)
                InnerTextBox.TextAlign = value
            End Set
        End Property

        Public Property PasswordChar As String
            Get
                Return If(InnerTextBox.PasswordChar = Nothing, "", CStr(InnerTextBox.PasswordChar))
            End Get
            Set(value As String)
                InnerTextBox.PasswordChar = If(String.IsNullOrEmpty(value), Nothing, value(0))
            End Set
        End Property

        Public Sub txtFocus()
            InnerTextBox.Focus()
        End Sub

        ''' <summary>A multi-line inner box fills the control: Mono gives it one line's height when its handle is made.</summary>
        Private Sub InnerTextBox_SizeChanged(sender As Object, e As EventArgs) Handles InnerTextBox.SizeChanged
            If InnerTextBox.Multiline AndAlso InnerTextBox.Size <> ClientSize Then PerformLayout()
        End Sub

        Private Sub InnerTextBox_TextChanged(sender As Object, e As EventArgs) Handles InnerTextBox.TextChanged
            Me.OnTextChanged(e)
        End Sub

        Private Sub InnerTextBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles InnerTextBox.KeyDown
            Me.OnKeyDown(e)
        End Sub

        Private Sub InnerTextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles InnerTextBox.KeyPress
            Me.OnKeyPress(e)
        End Sub

        Public Enum AutoTabType
            ALL
            Numeric
        End Enum

        Public Enum ReadOnlyType
            None
            Normal
            Enable
        End Enum
    End Class
End Namespace
