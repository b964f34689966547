' Settings dialog that reads the download folder, task limit, language, two account/password
' pairs, website content, close action and eight check box options from the setting classes into
' its controls, and writes them back when OK is pressed. The constructor stacks the three tab
' panels on one spot and sizes the dialog. InitControls fills the controls and shows the Basic
' panel, and the three tab radio buttons then switch the visible panel through ShowTabPanel.
' Cancel and btn_close close without saving. OK runs SaveSetting first, which skips blank or
' invalid entries so that their stored values stay.
Imports Welmero.Components
Partial Public Class SetForm
    Inherits tbBaseGuiForm

    Friend WithEvents btn_close As tbButton
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents chkAutoInstall As Welmero.Components.tbCheckBox
    Friend WithEvents chkSound As Welmero.Components.tbCheckBox
    Friend WithEvents chkForm As Welmero.Components.tbCheckBox
    Friend WithEvents chkClipboard As Welmero.Components.tbCheckBox
    Friend WithEvents chkBHOTag As Welmero.Components.tbCheckBox
    Friend WithEvents chkBHOSwitch As Welmero.Components.tbCheckBox
    Friend WithEvents chkRemember As Welmero.Components.tbCheckBox
    Friend WithEvents chkLinkIPA As Welmero.Components.tbCheckBox
    Friend WithEvents rdbMini As Welmero.Components.tbRadioButton
    Friend WithEvents rdbExist As Welmero.Components.tbRadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents picSplitLeft As System.Windows.Forms.PictureBox
    Friend WithEvents lblCommon As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblBrowser As System.Windows.Forms.Label

    Friend WithEvents rbtnWebsite As Welmero.Components.tbRadioButton
    Friend WithEvents rbtnAccount As Welmero.Components.tbRadioButton
    Friend WithEvents rbtnBasic As Welmero.Components.tbRadioButton
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnOK As Welmero.Components.tbButton
    ''' <summary>
    ''' Its Click handler is shared with btn_close, so both buttons close the dialog the same way.
    ''' </summary>
    Friend WithEvents btnCancle As Welmero.Components.tbButton
    Friend WithEvents pnlAccount As System.Windows.Forms.Panel
    Friend WithEvents lblNetDiskDescription As System.Windows.Forms.Label
    Friend WithEvents txtDBankPwd As Welmero.Components.tbTextBox
    Friend WithEvents lblDBankPwd As System.Windows.Forms.Label
    Friend WithEvents txtDBankAccount As Welmero.Components.tbTextBox
    Friend WithEvents lblDBankAccount As System.Windows.Forms.Label
    Friend WithEvents txt115Pwd As Welmero.Components.tbTextBox
    Friend WithEvents lbl115Pwd As System.Windows.Forms.Label
    Friend WithEvents txt115Account As Welmero.Components.tbTextBox
    Friend WithEvents lbl115Account As System.Windows.Forms.Label
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents lblDBank As System.Windows.Forms.Label
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl115 As System.Windows.Forms.Label
    Friend WithEvents pnlWebsite As System.Windows.Forms.Panel
    Friend WithEvents txtWebsiteContent As Welmero.Components.tbTextBox
    Friend WithEvents lblWebsiteTitle As System.Windows.Forms.Label
    Friend WithEvents lblWebsiteInfo As System.Windows.Forms.Label
    Friend WithEvents pnlBasic As System.Windows.Forms.Panel
    Friend WithEvents txtDownFolder As Welmero.Components.tbTextBox
    Friend WithEvents lblDownFolder As System.Windows.Forms.Label
    Friend WithEvents lblDownTask As System.Windows.Forms.Label
    Friend WithEvents btnOpenDownFolder As Welmero.Components.tbButton
    Friend WithEvents cmbLang As System.Windows.Forms.ComboBox
    Friend WithEvents btnSelectDownFolder As Welmero.Components.tbButton
    ''' <summary>
    ''' Holds the maximum download count as text; SaveSetting parses it and writes it only when it
    ''' is a positive integer.
    ''' </summary>
    Friend WithEvents txtTaskMum As Welmero.Components.tbTextBox
    Friend WithEvents lblTaskNum As System.Windows.Forms.Label

    Public Sub New()
        InitializeComponent()
        ' The designer lays the three tab panels side by side; they share the place of pnlBasic
        ' and the dialog takes the size of one panel.
        Me.pnlAccount.Location = Me.pnlBasic.Location
        Me.pnlWebsite.Location = Me.pnlBasic.Location
        ' Worked example: pnlMain.Left 0 and pnlBasic.Right 500 give a width of 508; pnlMain.Top
        ' 40, pnlBasic.Bottom 300 and pnlBottom.Height 50 give a height of 394.
        Me.ClientSize = New System.Drawing.Size(Me.pnlMain.Left + Me.pnlBasic.Right + 8, Me.pnlMain.Top + Me.pnlBasic.Bottom + Me.pnlBottom.Height + 4)
    End Sub

#Region "Init"

    Protected Overrides Sub InitControls()
        ' The base setup runs before the controls are filled from the stored settings.
        MyBase.InitControls()

        Me.txtDownFolder.Text = IniSettingCommon.GetDownloadSoftFolder()
        Me.txtTaskMum.Text = IniSetting.GetMaxDownloadCount().ToString()
        ' The language items are blank, so a stored culture name selects no item and is kept.
        Me.cmbLang.SelectedIndex = Me.cmbLang.Items.IndexOf(IniClass.GetIniSectionKey(MainForm.SysLanguageSectinKey, MainForm.SysLanguageKey, Folder.ConfigIniFile))

        Dim account115 As KeyValuePair(Of String, String) = IniSettingCommon.GetUser115Account()
        Me.txt115Account.Text = account115.Key
        Me.txt115Pwd.Text = account115.Value
        Dim accountDBank As KeyValuePair(Of String, String) = IniSettingCommon.GetDBankAccount()
        Me.txtDBankAccount.Text = accountDBank.Key
        Me.txtDBankPwd.Text = accountDBank.Value
        Me.txtWebsiteContent.Text = IniSetting.GetWebsiteContent()

        ' Only CloseAction.Close selects rdbExist; any other value, including a negative one,
        ' selects rdbMini.
        If IniSetting.GetCloseAction() = CloseAction.Close Then
            Me.rdbExist.Checked = True
        Else
            Me.rdbMini.Checked = True
        End If

        Me.chkAutoInstall.Checked = IniSetting.GetAutoInstallValue()
        Me.chkSound.Checked = IniSetting.GetSoundValue()
        Me.chkForm.Checked = IniSetting.GetFormValue()
        Me.chkClipboard.Checked = IniSetting.GetClipboardValue()
        Me.chkBHOTag.Checked = IniSetting.GetBHOTagValue()
        Me.chkBHOSwitch.Checked = IniSetting.GetBHOSwitchValue()
        Me.chkRemember.Checked = IniSetting.GetRememberValue()
        Me.chkLinkIPA.Checked = IniSetting.GetLinkIPAValue()

        ' ShowTabPanel is also called directly, because CheckedChanged does not fire if rbtnBasic
        ' is already checked.
        Me.rbtnBasic.Checked = True
        Me.ShowTabPanel()
    End Sub

#End Region

#Region "Event"

    Private Sub rbtnTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnBasic.CheckedChanged, rbtnAccount.CheckedChanged, rbtnWebsite.CheckedChanged
        ' CheckedChanged fires on the button that is unchecked as well as on the one that is
        ' checked, so this can run twice per switch. Each call recomputes all three panels from
        ' the current states, so the result is the same either way.
        Me.ShowTabPanel()
    End Sub

    Private Sub ShowTabPanel()
        Me.pnlBasic.Visible = Me.rbtnBasic.Checked
        Me.pnlAccount.Visible = Me.rbtnAccount.Checked
        Me.pnlWebsite.Visible = Me.rbtnWebsite.Checked
    End Sub

    Private Sub btnSelectDownFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectDownFolder.Click
        Using dlg As New System.Windows.Forms.FolderBrowserDialog()
            ' The browser opens on the current text, and Cancel leaves the text box unchanged.
            dlg.SelectedPath = Me.txtDownFolder.Text
            If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Me.txtDownFolder.Text = dlg.SelectedPath
            End If
        End Using
    End Sub

    Private Sub btnOpenDownFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenDownFolder.Click
        Dim folderPath As String = Me.txtDownFolder.Text.Trim()
        ' A blank or whitespace-only path does nothing.
        If folderPath.Length = 0 Then Return
        Try
            ' A missing folder is created before Explorer opens it.
            If Not System.IO.Directory.Exists(folderPath) Then
                System.IO.Directory.CreateDirectory(folderPath)
            End If
            Common.OpenExplorer(folderPath)
        Catch ex As Exception
            ' Failures in creating or opening the folder are logged and not shown to the user, and
            ' the dialog stays open.
            Common.LogException(ex.ToString())
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The settings are written before the result is set and the form closes, so the caller
        ' sees OK only after saving.
        Me.SaveSetting()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancle.Click, btn_close.Click
        ' Nothing is saved here, so any edits are lost.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

    Private Sub SaveSetting()
        ' A blank folder or a task count that is not a positive number keeps the stored value.
        Dim folderPath As String = Me.txtDownFolder.Text.Trim()
        If folderPath.Length > 0 Then
            IniSettingCommon.SetDownloadSoftFolder(folderPath)
        End If
        Dim count As Integer
        ' Worked example: " 8 " is trimmed and saved as 8, while "0", "-3" or "abc" fail the test
        ' and leave the stored count as it was.
        If Integer.TryParse(Me.txtTaskMum.Text.Trim(), count) AndAlso count > 0 Then
            IniSetting.SetMaxDownloadCount(count)
        End If
        ' When IndexOf found no matching item at load and the user picked none, SelectedIndex is
        ' -1 and the language key is not written.
        If Me.cmbLang.SelectedIndex >= 0 Then
            IniClass.SetIniSectionKey(MainForm.SysLanguageSectinKey, MainForm.SysLanguageKey, Me.cmbLang.Text, Folder.ConfigIniFile)
        End If

        ' The account names are trimmed, but the passwords are saved exactly as typed.
        IniSettingCommon.SetUser115Account(New KeyValuePair(Of String, String)(Me.txt115Account.Text.Trim(), Me.txt115Pwd.Text))
        IniSettingCommon.SetDBankAccount(New KeyValuePair(Of String, String)(Me.txtDBankAccount.Text.Trim(), Me.txtDBankPwd.Text))
        IniSetting.SetWebsiteContent(Me.txtWebsiteContent.Text)
        ' Until a close action is stored the close asks; the shown default (rdbMini) stores none.
        If IniSetting.GetCloseAction() >= 0 OrElse Me.rdbExist.Checked Then
            IniSetting.SetCloseAction(If(Me.rdbExist.Checked, CloseAction.Close, CloseAction.Minize))
        End If

        ' The eight check boxes are always written back, whether or not they changed.
        IniSetting.SetAutoInstallValue(Me.chkAutoInstall.Checked)
        IniSetting.SetSoundValue(Me.chkSound.Checked)
        IniSetting.SetFormValue(Me.chkForm.Checked)
        IniSetting.SetClipboardValue(Me.chkClipboard.Checked)
        IniSetting.SetBHOTagValue(Me.chkBHOTag.Checked)
        IniSetting.SetBHOSwitchValue(Me.chkBHOSwitch.Checked)
        IniSetting.SetRememberValue(Me.chkRemember.Checked)
        IniSetting.SetLinkIPAValue(Me.chkLinkIPA.Checked)
    End Sub
End Class
