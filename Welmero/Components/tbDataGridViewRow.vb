Namespace Welmero.Components
    Partial Public Class tbDataGridViewRow
        Inherits System.Windows.Forms.DataGridViewRow
    End Class
End Namespace
