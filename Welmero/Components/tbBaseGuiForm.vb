Namespace Welmero.Components
    ''' <summary>
    ''' Base of the program's skinned forms. InitControls runs when the form loads and
    ''' BeforeFormClose when it is closing; setting its argument to True keeps the form open.
    ''' </summary>
    Partial Public Class tbBaseGuiForm
        Inherits tbBaseForm

        Public Property Language As Welmero.CoreFoundation.LanguageInterface
        Public Property tbShowTitleMark As Boolean
        Public Property tbShowTitleOnForm As Boolean
        Public Property tbShowWatermark As Boolean
        Public Property tbSplit As String
        Public Property tbTitleLocation As System.Drawing.Point
        Public Property tbGuiWatermark As System.Drawing.Image
        Public Property tbGuiWatermarkLocation As System.Drawing.Point

        Public Property tbGuiBackground As System.Drawing.Image
            Get
                Return Me.BackgroundImage
            End Get
            Set(value As System.Drawing.Image)
                Me.BackgroundImage = value
            End Set
        End Property

        Protected Overridable Shadows Sub InitControls()
        End Sub

        Protected Overrides Sub OnInitControls()
            Me.InitControls()
        End Sub

        Protected Overridable Sub BeforeFormClose(ByRef pblnCancelClose As Boolean)
        End Sub

        Public Sub CloseForm()
            Me.Close()
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            If Not Me.DesignMode Then CType(Me, tbBaseForm).InitControls()
        End Sub

        Protected Overrides Sub OnFormClosing(e As System.Windows.Forms.FormClosingEventArgs)
            ' The FormClosing handlers (a close prompt) decide first; the shutdown runs only for a close that goes on.
            MyBase.OnFormClosing(e)
            If e.Cancel Then Return
            Dim cancel As Boolean = e.Cancel
            Me.BeforeFormClose(cancel)
            e.Cancel = cancel
        End Sub
    End Class
End Namespace
