Namespace Welmero.Components
    ''' <summary>
    ''' TextFormat = TypeNumber: only digits are taken from the keyboard; control keys such as
    ''' Backspace still work. The inner box's key presses arrive here through OnKeyPress.
    ''' </summary>
    Partial Public Class tbTextBox

        Private Sub tbTextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
            If Me.TextFormat = tbTextFormat.TypeNumber AndAlso Not (e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c) AndAlso Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
        End Sub
    End Class
End Namespace
