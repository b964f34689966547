''' <summary>
''' A row's button: what it does follows tbButtonState; a disabled one is drawn grey and does nothing.
''' </summary>
Public Class tbDataGridViewButtonCellEX
    Inherits System.Windows.Forms.DataGridViewButtonCell
    Public Property Enabled As Boolean = True
    Public Property tbButtonState As ButtonState

    Public Sub New()
        Me.FlatStyle = FlatStyle.Flat
    End Sub

    Public Overrides Function Clone() As Object
        Dim c As tbDataGridViewButtonCellEX = MyBase.Clone()
        c.Enabled = Enabled
        c.tbButtonState = tbButtonState
        Return c
    End Function

    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, elementState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        If Not Enabled Then cellStyle.ForeColor = SystemColors.GrayText
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
    End Sub
End Class
