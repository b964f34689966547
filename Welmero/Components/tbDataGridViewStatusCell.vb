Namespace Welmero.Components
    ''' <summary>
    ''' A row's status: its text, or while it runs the progress, speed and time left.
    ''' </summary>
    Partial Public Class tbDataGridViewStatusCell
        Inherits System.Windows.Forms.DataGridViewTextBoxCell

        Public Property tbStatus As Object
        Public Property tbText As String
        Public Property tbProgressValue As Integer
        Public Property tbSpeed As String
        Public Property tbLeftTime As String
        Public Property tbTextColor As System.Drawing.Color

        ''' <summary>What the cell shows.</summary>
        Public ReadOnly Property DispalyStatus As String
            Get
                If Not String.IsNullOrEmpty(Me.tbText) Then Return Me.tbText
                If Me.tbProgressValue < 0 Then Return ""
                Return String.Format("{0}%  {1}  {2}", Me.tbProgressValue, Me.tbSpeed, Me.tbLeftTime).Trim()
            End Get
        End Property

        Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, valueTypeConverter As System.ComponentModel.TypeConverter, formattedValueTypeConverter As System.ComponentModel.TypeConverter, context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object
            If Not Me.tbTextColor.IsEmpty Then cellStyle.ForeColor = Me.tbTextColor
            Return Me.DispalyStatus
        End Function

        Public Overrides Function Clone() As Object
            Dim c As tbDataGridViewStatusCell = CType(MyBase.Clone(), tbDataGridViewStatusCell)
            c.tbStatus = Me.tbStatus
            c.tbText = Me.tbText
            c.tbProgressValue = Me.tbProgressValue
            c.tbSpeed = Me.tbSpeed
            c.tbLeftTime = Me.tbLeftTime
            c.tbTextColor = Me.tbTextColor
            Return c
        End Function
    End Class
End Namespace
