Namespace Welmero.Components
    Partial Public Class tbDataGridViewTextBoxColumn
        Inherits System.Windows.Forms.DataGridViewTextBoxColumn

        Public Property tbTitleStyle As System.Windows.Forms.DataGridViewCellStyle

        Public Sub New()
        End Sub

        Public Sub New(ByVal type As DataType, ByVal name As String, ByVal header As String, ByVal width As Integer, ByVal isVisible As Boolean, ByVal isAutoFill As Boolean, ByVal align As DataGridViewContentAlignment, ByVal isFrozen As Boolean, ByVal resizable As DataGridViewTriState, ByVal sort As SortOrder, ByVal tag As Object)
            Me.Name = name
            Me.HeaderText = header
            Me.Width = width
            Me.Visible = isVisible
            If isAutoFill Then Me.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
            Me.DefaultCellStyle.Alignment = align
            Me.Frozen = isFrozen
            Me.Resizable = resizable
            Me.SortMode = If(sort = SortOrder.None, System.Windows.Forms.DataGridViewColumnSortMode.NotSortable, System.Windows.Forms.DataGridViewColumnSortMode.Automatic)
            Me.ReadOnly = True
            Me.Tag = tag
        End Sub
    End Class
End Namespace
