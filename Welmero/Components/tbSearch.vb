Namespace Welmero.Components
    Partial Public Class tbSearch
        Inherits System.Windows.Forms.Control
        Public Event SearchTypeClick As EventHandler
        Public Property MaxLength As Integer
        Public Property [ReadOnly] As Boolean
        Public Property SearchText As String
        Public Property SearchTipText As String
        Public Property ShowClear As Boolean
        Public Property ShowMore As Boolean
        Public Property ShowSearch As Boolean
        Public Property Timer As Boolean
        Public Property TimerInterval As Double
        Public Sub New()
        End Sub
    End Class
End Namespace
