' Grid column subclass whose only added behaviour is cloning into its own type.
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Public Class tbDataGridViewMultiButtonColumn
    Inherits Welmero.Components.tbDataGridViewColumn

    Public Overrides Function Clone() As Object
        ' Creating this class here makes copies keep the derived type; the inherited tbClone then
        ' receives the new instance.
        Dim dataGridViewColumn As New tbDataGridViewMultiButtonColumn()
        Me.tbClone(dataGridViewColumn)
        Return dataGridViewColumn
    End Function

End Class
