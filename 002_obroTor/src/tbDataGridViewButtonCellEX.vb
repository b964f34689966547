Public Class tbDataGridViewButtonCellEX
    Inherits System.Windows.Forms.DataGridViewButtonCell
    Public Property Enabled As Boolean
    Public Property tbButtonState As ButtonState
    Public Property ButtonState As ButtonState
    Public Sub New()
    End Sub
End Class
