Namespace Welmero.Components
    Partial Public Class tbDataGridViewRow
        Inherits System.Windows.Forms.DataGridViewRow

        Public Property IsSelected As Boolean
            Get
                Return Me.Selected
            End Get
            Set(value As Boolean)
                Me.Selected = value
            End Set
        End Property
    End Class
End Namespace
