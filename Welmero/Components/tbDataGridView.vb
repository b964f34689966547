Namespace Welmero.Components
    Partial Public Class tbDataGridView
        Inherits System.Windows.Forms.DataGridView
        Public Sub SetCurrentRow(a0 As Integer)
        End Sub
        Public Property tbMouseHoverResponse As Boolean
        Public Shared Property columnKey_Button As String
        Public Shared Property columnKey_Operate As String
        Public Sub New()
        End Sub
    End Class
End Namespace
