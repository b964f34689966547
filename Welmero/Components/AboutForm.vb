Namespace Welmero.Components
    Partial Public Class AboutForm
        Inherits tbBaseGuiForm
        Public Sub New()
        End Sub
    End Class
End Namespace
