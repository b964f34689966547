Namespace Welmero.Components
    ''' <summary>
    ''' TextFormat = TypeNumber: only digits are taken from the keyboard (control keys such as
    ''' Backspace still work), whether the keys reach this control or the edit box inside it.
    ''' </summary>
    Partial Public Class tbTextBox

        Private Sub tbTextBox_ControlAdded(sender As Object, e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
            If TypeOf e.Control Is System.Windows.Forms.TextBoxBase Then
                AddHandler e.Control.KeyPress, AddressOf FormatKeyPress
            End If
        End Sub

        Private Sub tbTextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
            FormatKeyPress(sender, e)
        End Sub

        Private Sub FormatKeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
            If Me.TextFormat = tbTextFormat.TypeNumber AndAlso Not (e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c) AndAlso Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
        End Sub
    End Class
End Namespace
