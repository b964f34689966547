Imports Welmero.Components
Partial Public Class SetForm
    Inherits tbBaseGuiForm

    ''' <summary>
    ''' Declared WithEvents so event handlers can attach through Handles clauses. Assigning a
    ''' different control to one of these fields moves those handlers from the old control to the
    ''' new one. Renaming a field breaks every Handles clause that names it.
    ''' </summary>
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

    ''' <summary>
    ''' The three radio buttons match the three tabs described for the dialog: basic settings,
    ''' accounts and website.
    ''' </summary>
    Friend WithEvents rbtnWebsite As Welmero.Components.tbRadioButton
    Friend WithEvents rbtnAccount As Welmero.Components.tbRadioButton
    Friend WithEvents rbtnBasic As Welmero.Components.tbRadioButton
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnOK As Welmero.Components.tbButton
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
    Friend WithEvents txtTaskMum As Welmero.Components.tbTextBox
    Friend WithEvents lblTaskNum As System.Windows.Forms.Label
End Class
