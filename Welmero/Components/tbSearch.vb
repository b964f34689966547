Namespace Welmero.Components
    ''' <summary>
    ''' A search box: a text box whose text is the control's Text (TextChanged follows it), and a
    ''' "more" button that raises SearchTypeClick.
    ''' </summary>
    Partial Public Class tbSearch
        Inherits System.Windows.Forms.Control

        Public Event SearchTypeClick As EventHandler
        Protected Friend WithEvents InnerTextBox As New System.Windows.Forms.TextBox() With {.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle, .Dock = System.Windows.Forms.DockStyle.Fill}
        Protected Friend WithEvents MoreButton As New System.Windows.Forms.Button() With {.Text = "v", .Width = 22, .Dock = System.Windows.Forms.DockStyle.Right}
        Public Property SearchTipText As String
        Public Property ShowClear As Boolean
        Public Property ShowMore As Boolean
        Public Property ShowSearch As Boolean
        Public Property Timer As Boolean
        Public Property TimerInterval As Double

        Public Sub New()
            SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
            Me.Controls.Add(InnerTextBox)
            Me.Controls.Add(MoreButton)
        End Sub

        Public Overrides Property Text As String
            Get
                Return InnerTextBox.Text
            End Get
            Set(value As String)
                InnerTextBox.Text = value
            End Set
        End Property

        Public Property SearchText As String
            Get
                Return Me.Text
            End Get
            Set(value As String)
                Me.Text = value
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

        Public Property [ReadOnly] As Boolean
            Get
                Return InnerTextBox.ReadOnly
            End Get
            Set(value As Boolean)
                InnerTextBox.ReadOnly = value
            End Set
        End Property

        Private Sub InnerTextBox_TextChanged(sender As Object, e As EventArgs) Handles InnerTextBox.TextChanged
            Me.OnTextChanged(e)
        End Sub

        Private Sub InnerTextBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles InnerTextBox.KeyDown
            Me.OnKeyDown(e)
        End Sub

        Private Sub MoreButton_Click(sender As Object, e As EventArgs) Handles MoreButton.Click
            RaiseEvent SearchTypeClick(Me, e)
        End Sub
    End Class
End Namespace
