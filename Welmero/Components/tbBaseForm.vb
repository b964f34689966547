Namespace Welmero.Components
    ''' <summary>
    ''' Base of the program's forms: InitControls sets a form's controls up once it is loaded.
    ''' </summary>
    Partial Public Class tbBaseForm
        Inherits System.Windows.Forms.Form

        Public Sub InitControls()
            Me.OnInitControls()
        End Sub

        Protected Overridable Sub OnInitControls()
        End Sub
    End Class
End Namespace
