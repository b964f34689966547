''' <summary>
''' The program's prompt: a message and the buttons its type asks for. TaskExist offers
''' redownload (Yes), remove (No) and cancel; DeleteDownload can also offer to delete the file.
''' </summary>
Public Class MessageForm
    Inherits Welmero.Components.tbBaseGuiForm

    Friend lblMessage As New Label With {.Name = "lblMessage", .AutoSize = False, .Dock = DockStyle.Fill, .Padding = New Padding(12)}
    Friend chkDeleteFile As New CheckBox With {.Name = "chkDeleteFile", .AutoSize = True, .Dock = DockStyle.Bottom, .Padding = New Padding(12, 0, 0, 0)}
    Friend pnlButtons As New FlowLayoutPanel With {.Name = "pnlButtons", .Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
    Friend btnYes, btnNo, btnOK, btnCancel As Button

    Public Property MessageInfoResult As MessageInfoResult = MessageInfoResult.None
    Public Property IsDeleteFile As Boolean

    Public Sub New(language As Welmero.CoreFoundation.LanguageInterface, type As MessageInfoType, message As String, showDeleteFile As Boolean)
        Me.Language = language
        Me.Text = ""
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(380, 150)
        lblMessage.Text = message
        chkDeleteFile.Text = GetText("DeleteFile", "Delete the file too")
        chkDeleteFile.Visible = showDeleteFile
        Select Case type
            Case MessageInfoType.YesNo
                btnNo = AddButton("btnNo", "No", MessageInfoResult.No)
                btnYes = AddButton("btnYes", "Yes", MessageInfoResult.Yes)
            Case MessageInfoType.TaskExist
                btnCancel = AddButton("btnCancel", "Cancel", MessageInfoResult.Cancel)
                btnNo = AddButton("btnNo", "Remove", MessageInfoResult.No)
                btnYes = AddButton("btnYes", "Redownload", MessageInfoResult.Yes)
            Case MessageInfoType.OK
                btnOK = AddButton("btnOK", "OK", MessageInfoResult.OK)
            Case Else
                btnCancel = AddButton("btnCancel", "Cancel", MessageInfoResult.Cancel)
                btnOK = AddButton("btnOK", "OK", MessageInfoResult.OK)
        End Select
        Me.Controls.Add(lblMessage)
        Me.Controls.Add(chkDeleteFile)
        Me.Controls.Add(pnlButtons)
    End Sub

    ''' <summary>False greys out redownload in the TaskExist prompt.</summary>
    Public Property RedownloadEnable As Boolean
        Get
            Return btnYes Is Nothing OrElse btnYes.Enabled
        End Get
        Set(value As Boolean)
            If btnYes IsNot Nothing Then btnYes.Enabled = value
        End Set
    End Property

    Private Function AddButton(name As String, text As String, result As MessageInfoResult) As Button
        Dim btn As New Button With {.Name = name, .Text = GetText(name, text), .AutoSize = True}
        AddHandler btn.Click, Sub()
                                  Me.MessageInfoResult = result
                                  Me.IsDeleteFile = chkDeleteFile.Visible AndAlso chkDeleteFile.Checked
                                  Me.Close()
                              End Sub
        pnlButtons.Controls.Add(btn)
        Return btn
    End Function

    Private Function GetText(key As String, fallback As String) As String
        Return LanguageInterface.GetText(Me.Language, key, fallback)
    End Function
End Class
