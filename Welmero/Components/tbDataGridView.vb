Namespace Welmero.Components
    ''' <summary>The program's list grid: fills its panel, whole-row selection, no new-row line.</summary>
    Partial Public Class tbDataGridView
        Inherits System.Windows.Forms.DataGridView

        Public Property tbMouseHoverResponse As Boolean
        Public Shared Property columnKey_Button As String
        Public Shared Property columnKey_Operate As String
        Public Sub New()
            Me.Dock = System.Windows.Forms.DockStyle.Fill
            Me.AllowUserToAddRows = False
            Me.AllowUserToDeleteRows = False
            Me.AllowUserToResizeRows = False
            Me.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.BackgroundColor = System.Drawing.Color.White
            Me.BorderStyle = System.Windows.Forms.BorderStyle.None
        End Sub

        ''' <summary>Makes the row at the index the current, only selected row.</summary>
        Public Sub SetCurrentRow(ByVal index As Integer)
            If index < 0 OrElse index >= Me.Rows.Count Then Return
            Me.ClearSelection()
            Me.Rows(index).Selected = True
            Dim first As System.Windows.Forms.DataGridViewCell = Nothing
            For Each cell As System.Windows.Forms.DataGridViewCell In Me.Rows(index).Cells
                If cell.Visible Then first = cell : Exit For
            Next
            If first IsNot Nothing Then Me.CurrentCell = first
        End Sub
    End Class
End Namespace
