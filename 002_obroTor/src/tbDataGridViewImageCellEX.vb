''' <summary>
''' The name cell of a download row: its text, and before it the icon of the row's state.
''' </summary>
Public Class tbDataGridViewImageCellEX
    Inherits System.Windows.Forms.DataGridViewTextBoxCell
    Public Property tbImageStyle As Status

    Public Overrides Function Clone() As Object
        Dim c As tbDataGridViewImageCellEX = MyBase.Clone()
        c.tbImageStyle = tbImageStyle
        Return c
    End Function

    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, cellState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        cellStyle.Padding = New Padding(22, 0, 0, 0)
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
        Dim icon As Image = Nothing
        Select Case tbImageStyle
            Case Status.Download : icon = My.Resources.Download
            Case Status.Pause : icon = My.Resources.Pause
            Case Status.DownloadWaiting : icon = My.Resources.Waiting
            Case Status.Fail : icon = My.Resources.Fail
            Case Else : icon = My.Resources.Complete
        End Select
        If icon IsNot Nothing Then graphics.DrawImage(icon, cellBounds.X + 3, cellBounds.Y + (cellBounds.Height - 16) \ 2, 16, 16)
    End Sub
End Class
