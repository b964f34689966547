Namespace Welmero.Components
    Partial Public Class tbDataGridViewRow
        Inherits System.Windows.Forms.DataGridViewRow
        Public Property IsSelected As Boolean
    End Class
End Namespace
