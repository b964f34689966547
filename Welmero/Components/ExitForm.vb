Namespace Welmero.Components
    ''' <summary>
    ''' The close prompt: exit the program, or keep it running in the notification area, with
    ''' "remember my choice". CheckClosingFromSetting gives the choice as the program's CloseAction
    ''' values: 0 close, 1 keep in the tray (Minize), 2 cancel.
    ''' </summary>
    Partial Public Class ExitForm
        Inherits tbBaseGuiForm

        Public Const ActionClose As Integer = 0
        Public Const ActionMinize As Integer = 1
        Public Const ActionCancel As Integer = 2

        Friend WithEvents rdbExit As RadioButton
        Friend WithEvents rdbTray As RadioButton
        Friend WithEvents chkRemember As CheckBox
        Friend WithEvents btnOK As Button
        Friend WithEvents btnCancel As Button

        ''' <summary>The stored choice when there is one; otherwise asks the user.</summary>
        Public Shared Function CheckClosingFromSetting(language As Welmero.CoreFoundation.LanguageInterface) As Object
            Dim stored As Integer = Welmero.CoreFoundation.IniSetting.GetCloseAction()
            If stored = ActionClose OrElse stored = ActionMinize Then
                Return stored
            End If
            Using frm As New ExitForm(language)
                If frm.ShowDialog() <> DialogResult.OK Then
                    Return ActionCancel
                End If
                Dim choice As Integer = If(frm.rdbExit.Checked, ActionClose, ActionMinize)
                If frm.chkRemember.Checked Then
                    Welmero.CoreFoundation.IniSetting.SetCloseAction(choice)
                End If
                Return choice
            End Using
        End Function

        Public Sub New(language As Welmero.CoreFoundation.LanguageInterface)
            Me.Language = language
            Me.Text = Me.GetText("Exit")
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(340, 150)
            rdbTray = New RadioButton With {.Text = Me.GetText("Keep running in the notification area"), .Location = New Point(16, 14), .AutoSize = True, .Checked = True}
            rdbExit = New RadioButton With {.Text = Me.GetText("Exit the program"), .Location = New Point(16, 40), .AutoSize = True}
            chkRemember = New CheckBox With {.Text = Me.GetText("Remember my choice"), .Location = New Point(16, 74), .AutoSize = True}
            btnOK = New Button With {.Text = Me.GetText("OK"), .Location = New Point(150, 110), .Size = New Size(80, 26), .DialogResult = DialogResult.OK}
            btnCancel = New Button With {.Text = Me.GetText("Cancel"), .Location = New Point(244, 110), .Size = New Size(80, 26), .DialogResult = DialogResult.Cancel}
            Me.Controls.AddRange(New Control() {rdbTray, rdbExit, chkRemember, btnOK, btnCancel})
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel
        End Sub

        Private Function GetText(key As String) As String
            Return Welmero.CoreFoundation.LanguageInterface.GetText(Me.Language, key, key)
        End Function
    End Class
End Namespace
