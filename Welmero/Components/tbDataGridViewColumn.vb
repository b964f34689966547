Namespace Welmero.Components
    Partial Public Class tbDataGridViewColumn
        Inherits System.Windows.Forms.DataGridViewColumn

        Public Sub New()
        End Sub

        ''' <summary>Copies this column's settings onto the given clone.</summary>
        Public Sub tbClone(ByVal column As System.Windows.Forms.DataGridViewColumn)
            column.Name = Me.Name
            column.HeaderText = Me.HeaderText
            column.Width = Me.Width
            column.Visible = Me.Visible
            column.ReadOnly = Me.ReadOnly
            column.SortMode = Me.SortMode
            column.Resizable = Me.Resizable
            column.AutoSizeMode = Me.AutoSizeMode
            column.DefaultCellStyle = Me.DefaultCellStyle.Clone()
            column.Tag = Me.Tag
        End Sub
    End Class
End Namespace
