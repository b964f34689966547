Namespace Welmero.Components
    Partial Public Class tbListView
        Inherits System.Windows.Forms.ListView
        Public Property ScrollBar As Boolean
        Public Property ResponseIndex As Integer
        Public Property IsScrolling As Boolean
        Public Sub New()
        End Sub
    End Class
End Namespace
