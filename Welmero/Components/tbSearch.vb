Namespace Welmero.Components
    ''' <summary>
    ''' A search box: the skinned text box (its text is the control's Text, TextChanged follows it)
    ''' and a "more" button that raises SearchTypeClick.
    ''' </summary>
    Partial Public Class tbSearch
        Inherits tbTextBox

        Public Event SearchTypeClick As EventHandler
        Protected Friend WithEvents MoreButton As New System.Windows.Forms.Button() With {.Text = "v", .Width = 22, .Dock = System.Windows.Forms.DockStyle.Right}
        Public Property SearchTipText As String
        Public Property ShowClear As Boolean
        Public Property ShowMore As Boolean
        Public Property ShowSearch As Boolean
        Public Property Timer As Boolean
        Public Property TimerInterval As Double

        Public Sub New()
            Me.Controls.Add(MoreButton)
        End Sub

        Public Property SearchText As String
            Get
                Return Me.Text
            End Get
            Set(value As String)
                Me.Text = value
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

        Private Sub MoreButton_Click(sender As Object, e As EventArgs) Handles MoreButton.Click
            RaiseEvent SearchTypeClick(Me, e)
        End Sub
    End Class
End Namespace
