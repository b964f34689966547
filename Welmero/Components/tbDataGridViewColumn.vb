Namespace Welmero.Components
    Partial Public Class tbDataGridViewColumn
        Inherits System.Windows.Forms.DataGridViewColumn
        Public Sub tbClone(column As System.Windows.Forms.DataGridViewColumn)
        End Sub
        Public Sub New()
        End Sub
    End Class
End Namespace
