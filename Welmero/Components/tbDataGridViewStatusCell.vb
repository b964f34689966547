Namespace Welmero.Components
    Partial Public Class tbDataGridViewStatusCell
        Inherits System.Windows.Forms.DataGridViewCell
        Public Property tbStatus As Object
        Public Property tbText As String
        Public Property tbProgressValue As Integer
        Public Property tbSpeed As String
        Public Property tbLeftTime As String
        Public Property tbTextColor As System.Drawing.Color
        Public Property DispalyStatus As Object
    End Class
End Namespace
