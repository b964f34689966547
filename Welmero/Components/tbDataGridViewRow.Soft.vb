Namespace Welmero.Components
    Partial Public Class tbDataGridViewRow
        ''' <summary>Whether the row is chosen (the grid's selection).</summary>
        Public Property IsSelected As Boolean
            Get
                Return Selected
            End Get
            Set(value As Boolean)
                Selected = value
            End Set
        End Property
    End Class
End Namespace
