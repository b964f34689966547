''' <summary>
''' The "new task" dialog: an address and a file name; OK creates the task through
''' CheckDownloadClass. An empty address is refused and the dialog stays open.
''' </summary>
Public Class NewTaskForm
    Inherits Welmero.Components.tbBaseGuiForm

    Friend lblUrl As New Label With {.Name = "lblUrl", .Location = New Point(12, 15), .AutoSize = True}
    Friend txtUrl As New TextBox With {.Name = "txtUrl", .Location = New Point(90, 12), .Width = 370}
    Friend lblName As New Label With {.Name = "lblName", .Location = New Point(12, 47), .AutoSize = True}
    Friend txtName As New TextBox With {.Name = "txtName", .Location = New Point(90, 44), .Width = 370}
    Friend lblTip As New Label With {.Name = "lblTip", .Location = New Point(12, 80), .AutoSize = True, .ForeColor = Color.Red}
    Friend btnOK As New Button With {.Name = "btnOK", .Location = New Point(300, 105), .Width = 75}
    Friend btnCancel As New Button With {.Name = "btnCancel", .Location = New Point(385, 105), .Width = 75}

    Private ReadOnly _downManage As Welmero.CoreFoundation.MultiThreadDownload
    Private ReadOnly _isUpdate As Boolean
    Private ReadOnly _isSingleThread As Boolean

    Public Sub New(language As Welmero.CoreFoundation.LanguageInterface, downManage As Welmero.CoreFoundation.MultiThreadDownload, isUpdate As Boolean, isSingleThread As Boolean, isStartUp As Boolean, url As String, fileName As String, md5 As String)
        Me.Language = language
        _downManage = downManage
        _isUpdate = isUpdate
        _isSingleThread = isSingleThread
        Me.Text = GetText("NewTask", "New task")
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = isStartUp
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(475, 140)
        lblUrl.Text = GetText("DownloadUrl", "Address:")
        lblName.Text = GetText("FileName", "File name:")
        btnOK.Text = GetText("OK", "OK")
        btnCancel.Text = GetText("Cancel", "Cancel")
        txtUrl.Text = url
        txtName.Text = fileName
        Me.Controls.AddRange(New Control() {lblUrl, txtUrl, lblName, txtName, lblTip, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        AddHandler btnOK.Click, AddressOf btnOK_Click
        AddHandler btnCancel.Click, Sub() Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs)
        Dim url As String = txtUrl.Text.Trim()
        If url.Length = 0 Then
            lblTip.Text = GetText("UrlEmpty", "Please enter a download address.")
            txtUrl.Focus()
            Return
        End If
        Dim info As Welmero.CoreFoundation.MultiThreadDownloadItemInfo = CheckDownloadClass.ObroTorGetNewDownloadInfo(url, "", "")
        If info Is Nothing Then Return
        info.IsSingleThread = _isSingleThread
        If txtName.Text.Trim().Length > 0 Then info.Name = txtName.Text.Trim()
        Me.DialogResult = DialogResult.OK
        Me.Close()
        CheckDownloadClass.NewTask(_isUpdate, _downManage, info)
    End Sub

    Private Function GetText(key As String, fallback As String) As String
        Return LanguageInterface.GetText(Me.Language, key, fallback)
    End Function
End Class
