Public Class tbDataGridViewImageCellEX
    Inherits System.Windows.Forms.DataGridViewImageCell
    Public Property tbImageStyle As Status
End Class
