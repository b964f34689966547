' A grid column whose new cells are copied from a tbDataGridViewButtonCellEX template.
Imports Welmero.Components
Imports System.Windows.Forms

Public Class tbDataGridViewButtonColumnEX
    Inherits tbDataGridViewColumn

    Public Sub New()
        MyBase.New()
        CellTemplate = New tbDataGridViewButtonCellEX
    End Sub

    Public Overrides Function Clone() As Object
        ' Creating this exact type keeps clones as button columns before tbClone fills them.
        Dim C As New tbDataGridViewButtonColumnEX
        tbClone(C)
        Return C
    End Function


End Class
