Namespace Welmero.Components
    Partial Public Class tbTextBox
        Inherits System.Windows.Forms.Control
        Public Property BorderColor As System.Drawing.Color
        Public Property BorderColorFocus As System.Drawing.Color
        Public Property BorderColorFocusIn As System.Drawing.Color
        Public Property BorderStyle As Welmero.Components.tbBorderStyle
        Public Property MaxLength As Integer
        Public Property ScrollBars As System.Windows.Forms.ScrollBars
        Public Property tbAutoTab As Welmero.Components.tbTextBox.AutoTabType
        Public Property tbMaxLength As Integer
        Public Property tbReadOnly As Welmero.Components.tbTextBox.ReadOnlyType
        Public Property tbSelMark As Boolean
        Public Property tbTextBind As String
        Public Property TextAlign As System.Windows.Forms.HorizontalAlignment
        Public Property TextFormat As Welmero.Components.tbTextFormat
        Public Property Tip As String
        Public Sub txtFocus()
        End Sub
        Public Property tbAutoTabInterval As Integer
        Public Property tbShowClear As Boolean
        Public Property TextTip As String
        Public Property PasswordChar As String
        Public Property Multiline As Boolean
        Public Sub New()
        End Sub
        Public Enum AutoTabType
            ALL
            Numeric
        End Enum
        Public Enum ReadOnlyType
            None
            Normal
            Enable
        End Enum
    End Class
End Namespace
