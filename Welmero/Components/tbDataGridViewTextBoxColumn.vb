Namespace Welmero.Components
    Partial Public Class tbDataGridViewTextBoxColumn
        Inherits System.Windows.Forms.DataGridViewTextBoxColumn
        Public Sub New(type As DataType, name As String, header As String, width As Integer, a4 As Boolean, a5 As Boolean, align As DataGridViewContentAlignment, a7 As Boolean, resizable As DataGridViewTriState, sort As SortOrder, a10 As Object)
        End Sub
        Public Property tbTitleStyle As System.Windows.Forms.DataGridViewCellStyle
        Public Sub New()
        End Sub
    End Class
End Namespace
