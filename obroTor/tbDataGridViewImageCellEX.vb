''' <summary>
''' An image cell that also knows a row's state. In the download list it holds the task's name as
''' text, drawn after the icon of the row's state; holding an image it draws that image.
''' </summary>
Public Class tbDataGridViewImageCellEX
    Inherits System.Windows.Forms.DataGridViewImageCell
    Public Property tbImageStyle As Status

    Public Overrides Function Clone() As Object
        Dim c As tbDataGridViewImageCellEX = MyBase.Clone()
        c.tbImageStyle = tbImageStyle
        Return c
    End Function

    Public Overrides ReadOnly Property FormattedValueType As Type
        Get
            Return GetType(Object)
        End Get
    End Property

    Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As System.ComponentModel.TypeConverter, formattedValueTypeConverter As System.ComponentModel.TypeConverter, context As DataGridViewDataErrorContexts) As Object
        If TypeOf value Is String Then Return value
        Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
    End Function

    ''' <summary>Holding text, its content is the text drawn after the icon (Mono's image cell takes the value for an image).</summary>
    Protected Overrides Function GetContentBounds(graphics As Graphics, cellStyle As DataGridViewCellStyle, rowIndex As Integer) As Rectangle
        If TypeOf Value Is String Then Return TextBounds(New Rectangle(Point.Empty, Size))
        Return MyBase.GetContentBounds(graphics, cellStyle, rowIndex)
    End Function

    ''' <summary>Where a text value is drawn in the given bounds: after the 16-pixel icon.</summary>
    Private Shared Function TextBounds(ByVal bounds As Rectangle) As Rectangle
        Return New Rectangle(bounds.X + 22, bounds.Y, bounds.Width - 24, bounds.Height)
    End Function

    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, elementState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        If Not TypeOf value Is String Then
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
            Return
        End If
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, Nothing, Nothing, errorText, cellStyle, advancedBorderStyle, paintParts And Not DataGridViewPaintParts.ContentForeground)
        Dim icon As Image
        Select Case tbImageStyle
            Case Status.Download : icon = My.Resources.Download
            Case Status.Pause : icon = My.Resources.Pause
            Case Status.DownloadWaiting : icon = My.Resources.Waiting
            Case Status.Fail : icon = My.Resources.Fail
            Case Else : icon = My.Resources.Complete
        End Select
        If icon IsNot Nothing Then graphics.DrawImage(icon, cellBounds.X + 3, cellBounds.Y + (cellBounds.Height - 16) \ 2, 16, 16)
        Dim selected As Boolean = (elementState And DataGridViewElementStates.Selected) <> 0
        TextRenderer.DrawText(graphics, CStr(value), cellStyle.Font, TextBounds(cellBounds),
                              If(selected, cellStyle.SelectionForeColor, cellStyle.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis)
    End Sub
End Class
