Partial Class SetForm
    Inherits Welmero.Components.tbBaseGuiForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetForm))
        Me.btn_close = New Welmero.Components.tbButton()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.rbtnWebsite = New Welmero.Components.tbRadioButton()
        Me.rbtnAccount = New Welmero.Components.tbRadioButton()
        Me.rbtnBasic = New Welmero.Components.tbRadioButton()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnOK = New Welmero.Components.tbButton()
        Me.btnCancle = New Welmero.Components.tbButton()
        Me.pnlAccount = New System.Windows.Forms.Panel()
        Me.lblNetDiskDescription = New System.Windows.Forms.Label()
        Me.txtDBankPwd = New Welmero.Components.tbTextBox()
        Me.lblDBankPwd = New System.Windows.Forms.Label()
        Me.txtDBankAccount = New Welmero.Components.tbTextBox()
        Me.lblDBankAccount = New System.Windows.Forms.Label()
        Me.txt115Pwd = New Welmero.Components.tbTextBox()
        Me.lbl115Pwd = New System.Windows.Forms.Label()
        Me.txt115Account = New Welmero.Components.tbTextBox()
        Me.lbl115Account = New System.Windows.Forms.Label()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.lblDBank = New System.Windows.Forms.Label()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.lbl115 = New System.Windows.Forms.Label()
        Me.pnlWebsite = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtWebsiteContent = New Welmero.Components.tbTextBox()
        Me.lblWebsiteTitle = New System.Windows.Forms.Label()
        Me.lblWebsiteInfo = New System.Windows.Forms.Label()
        Me.pnlBasic = New System.Windows.Forms.Panel()
        Me.chkAutoInstall = New Welmero.Components.tbCheckBox()
        Me.rdbMini = New Welmero.Components.tbRadioButton()
        Me.rdbExist = New Welmero.Components.tbRadioButton()
        Me.chkSound = New Welmero.Components.tbCheckBox()
        Me.chkForm = New Welmero.Components.tbCheckBox()
        Me.chkClipboard = New Welmero.Components.tbCheckBox()
        Me.chkBHOTag = New Welmero.Components.tbCheckBox()
        Me.chkBHOSwitch = New Welmero.Components.tbCheckBox()
        Me.chkRemember = New Welmero.Components.tbCheckBox()
        Me.chkLinkIPA = New Welmero.Components.tbCheckBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.lblCommon = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblBrowser = New System.Windows.Forms.Label()
        Me.txtDownFolder = New Welmero.Components.tbTextBox()
        Me.lblDownFolder = New System.Windows.Forms.Label()
        Me.lblDownTask = New System.Windows.Forms.Label()
        Me.btnOpenDownFolder = New Welmero.Components.tbButton()
        Me.cmbLang = New System.Windows.Forms.ComboBox()
        Me.btnSelectDownFolder = New Welmero.Components.tbButton()
        Me.txtTaskMum = New Welmero.Components.tbTextBox()
        Me.lblTaskNum = New System.Windows.Forms.Label()
        Me.picSplitLeft = New System.Windows.Forms.PictureBox()
        Me.pnlMain.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlAccount.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWebsite.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBasic.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSplitLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_close
        '
        Me.btn_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_close.BackColor = System.Drawing.Color.Transparent
        Me.btn_close.BindingForm = Nothing
        Me.btn_close.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_close.Location = New System.Drawing.Point(977, 5)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_close.Selectable = False
        Me.btn_close.Size = New System.Drawing.Size(24, 24)
        Me.btn_close.TabIndex = 38
        Me.btn_close.tbAdriftIconWhenHover = False
        Me.btn_close.tbAutoSize = True
        Me.btn_close.tbAutoSizeEx = False
        Me.btn_close.tbBackgroundImage = My.Resources.Resources.btn_close
        Me.btn_close.tbBackgroundImageState = Welmero.Components.ImageState.ThreeState
        Me.btn_close.tbBadgeNumber = 0
        Me.btn_close.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btn_close.tbIconHoldPlace = True
        Me.btn_close.tbIconImage = Nothing
        Me.btn_close.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btn_close.tbIconMore = False
        Me.btn_close.tbIconMouseDown = Nothing
        Me.btn_close.tbIconMouseHover = Nothing
        Me.btn_close.tbIconMouseLeave = Nothing
        Me.btn_close.tbIconPlaceText = 5
        Me.btn_close.tbImageMouseDown = Nothing
        Me.btn_close.tbImageMouseHover = Nothing
        Me.btn_close.tbImageMouseLeave = Nothing
        Me.btn_close.tbShadow = False
        Me.btn_close.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btn_close.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btn_close.tbShowToolTipOnButton = False
        Me.btn_close.tbSplit = ""
        Me.btn_close.tbText = ""
        Me.btn_close.tbTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.tbTextColor = System.Drawing.Color.Black
        Me.btn_close.tbTextColorDisable = System.Drawing.Color.Black
        Me.btn_close.tbTextColorDown = System.Drawing.Color.Black
        Me.btn_close.tbTextColorHover = System.Drawing.Color.Black
        Me.btn_close.tbTextEnable = False
        Me.btn_close.tbTextMouseDownPlace = 0
        Me.btn_close.tbToolTip = ""
        Me.btn_close.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btn_close.tbToolTipFont = New System.Drawing.Font("宋体", 9.0!)
        Me.btn_close.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft YaHei", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(10, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(35, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = ""
        '
        'rbtnWebsite
        '
        Me.rbtnWebsite.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbtnWebsite.BackColor = System.Drawing.Color.Transparent
        Me.rbtnWebsite.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.rbtnWebsite.ForeColor = System.Drawing.Color.White
        Me.rbtnWebsite.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.rbtnWebsite.Location = New System.Drawing.Point(241, 8)
        Me.rbtnWebsite.Name = "rbtnWebsite"
        Me.rbtnWebsite.Size = New System.Drawing.Size(80, 26)
        Me.rbtnWebsite.TabIndex = 51
        Me.rbtnWebsite.TabStop = True
        Me.rbtnWebsite.tbAdriftIconWhenHover = False
        Me.rbtnWebsite.tbAutoSize = False
        Me.rbtnWebsite.tbBadgeNumber = 0
        Me.rbtnWebsite.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.rbtnWebsite.tbIconCheckedImage = Nothing
        Me.rbtnWebsite.tbIconCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnWebsite.tbIconCheckedMouseDown = Nothing
        Me.rbtnWebsite.tbIconCheckedMouseHover = Nothing
        Me.rbtnWebsite.tbIconCheckedMouseLeave = Nothing
        Me.rbtnWebsite.tbIconHoldPlace = True
        Me.rbtnWebsite.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbtnWebsite.tbIconPlaceText = 5
        Me.rbtnWebsite.tbIconUnCheckedImage = Nothing
        Me.rbtnWebsite.tbIconUnCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnWebsite.tbIconUnCheckedMouseDown = Nothing
        Me.rbtnWebsite.tbIconUnCheckedMouseHover = Nothing
        Me.rbtnWebsite.tbIconUnCheckedMouseLeave = Nothing
        Me.rbtnWebsite.tbImageBackground = Nothing
        Me.rbtnWebsite.tbImageBackgroundState = Welmero.Components.ImageState.OneState
        Me.rbtnWebsite.tbImageCheckedMouseDown = Nothing
        Me.rbtnWebsite.tbImageCheckedMouseHover = Nothing
        Me.rbtnWebsite.tbImageCheckedMouseLeave = My.Resources.Resources.tab_current_white
        Me.rbtnWebsite.tbImageUnCheckedMouseDown = Nothing
        Me.rbtnWebsite.tbImageUnCheckedMouseHover = My.Resources.Resources.tab_hover
        Me.rbtnWebsite.tbImageUnCheckedMouseLeave = Nothing
        Me.rbtnWebsite.tbShadow = False
        Me.rbtnWebsite.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.rbtnWebsite.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.rbtnWebsite.tbSpace = 5
        Me.rbtnWebsite.tbSplit = ""
        Me.rbtnWebsite.tbToolTip = ""
        Me.rbtnWebsite.Text = ""
        Me.rbtnWebsite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbtnWebsite.UseVisualStyleBackColor = False
        '
        'rbtnAccount
        '
        Me.rbtnAccount.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbtnAccount.BackColor = System.Drawing.Color.Transparent
        Me.rbtnAccount.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.rbtnAccount.ForeColor = System.Drawing.Color.White
        Me.rbtnAccount.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.rbtnAccount.Location = New System.Drawing.Point(157, 8)
        Me.rbtnAccount.Name = "rbtnAccount"
        Me.rbtnAccount.Size = New System.Drawing.Size(80, 26)
        Me.rbtnAccount.TabIndex = 49
        Me.rbtnAccount.TabStop = True
        Me.rbtnAccount.tbAdriftIconWhenHover = False
        Me.rbtnAccount.tbAutoSize = False
        Me.rbtnAccount.tbBadgeNumber = 0
        Me.rbtnAccount.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.rbtnAccount.tbIconCheckedImage = Nothing
        Me.rbtnAccount.tbIconCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnAccount.tbIconCheckedMouseDown = Nothing
        Me.rbtnAccount.tbIconCheckedMouseHover = Nothing
        Me.rbtnAccount.tbIconCheckedMouseLeave = Nothing
        Me.rbtnAccount.tbIconHoldPlace = True
        Me.rbtnAccount.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbtnAccount.tbIconPlaceText = 5
        Me.rbtnAccount.tbIconUnCheckedImage = Nothing
        Me.rbtnAccount.tbIconUnCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnAccount.tbIconUnCheckedMouseDown = Nothing
        Me.rbtnAccount.tbIconUnCheckedMouseHover = Nothing
        Me.rbtnAccount.tbIconUnCheckedMouseLeave = Nothing
        Me.rbtnAccount.tbImageBackground = Nothing
        Me.rbtnAccount.tbImageBackgroundState = Welmero.Components.ImageState.OneState
        Me.rbtnAccount.tbImageCheckedMouseDown = Nothing
        Me.rbtnAccount.tbImageCheckedMouseHover = Nothing
        Me.rbtnAccount.tbImageCheckedMouseLeave = My.Resources.Resources.tab_current_white
        Me.rbtnAccount.tbImageUnCheckedMouseDown = Nothing
        Me.rbtnAccount.tbImageUnCheckedMouseHover = My.Resources.Resources.tab_hover
        Me.rbtnAccount.tbImageUnCheckedMouseLeave = Nothing
        Me.rbtnAccount.tbShadow = False
        Me.rbtnAccount.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.rbtnAccount.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.rbtnAccount.tbSpace = 5
        Me.rbtnAccount.tbSplit = ""
        Me.rbtnAccount.tbToolTip = ""
        Me.rbtnAccount.Text = ""
        Me.rbtnAccount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbtnAccount.UseVisualStyleBackColor = False
        '
        'rbtnBasic
        '
        Me.rbtnBasic.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbtnBasic.BackColor = System.Drawing.Color.Transparent
        Me.rbtnBasic.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.rbtnBasic.ForeColor = System.Drawing.Color.White
        Me.rbtnBasic.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.rbtnBasic.Location = New System.Drawing.Point(73, 8)
        Me.rbtnBasic.Name = "rbtnBasic"
        Me.rbtnBasic.Size = New System.Drawing.Size(80, 26)
        Me.rbtnBasic.TabIndex = 50
        Me.rbtnBasic.TabStop = True
        Me.rbtnBasic.tbAdriftIconWhenHover = False
        Me.rbtnBasic.tbAutoSize = False
        Me.rbtnBasic.tbBadgeNumber = 0
        Me.rbtnBasic.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.rbtnBasic.tbIconCheckedImage = Nothing
        Me.rbtnBasic.tbIconCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnBasic.tbIconCheckedMouseDown = Nothing
        Me.rbtnBasic.tbIconCheckedMouseHover = Nothing
        Me.rbtnBasic.tbIconCheckedMouseLeave = Nothing
        Me.rbtnBasic.tbIconHoldPlace = True
        Me.rbtnBasic.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbtnBasic.tbIconPlaceText = 5
        Me.rbtnBasic.tbIconUnCheckedImage = Nothing
        Me.rbtnBasic.tbIconUnCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnBasic.tbIconUnCheckedMouseDown = Nothing
        Me.rbtnBasic.tbIconUnCheckedMouseHover = Nothing
        Me.rbtnBasic.tbIconUnCheckedMouseLeave = Nothing
        Me.rbtnBasic.tbImageBackground = Nothing
        Me.rbtnBasic.tbImageBackgroundState = Welmero.Components.ImageState.OneState
        Me.rbtnBasic.tbImageCheckedMouseDown = Nothing
        Me.rbtnBasic.tbImageCheckedMouseHover = Nothing
        Me.rbtnBasic.tbImageCheckedMouseLeave = My.Resources.Resources.tab_current_white
        Me.rbtnBasic.tbImageUnCheckedMouseDown = Nothing
        Me.rbtnBasic.tbImageUnCheckedMouseHover = My.Resources.Resources.tab_hover
        Me.rbtnBasic.tbImageUnCheckedMouseLeave = Nothing
        Me.rbtnBasic.tbShadow = False
        Me.rbtnBasic.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.rbtnBasic.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.rbtnBasic.tbSpace = 5
        Me.rbtnBasic.tbSplit = ""
        Me.rbtnBasic.tbToolTip = ""
        Me.rbtnBasic.Text = "基本信息"
        Me.rbtnBasic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbtnBasic.UseVisualStyleBackColor = False
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.pnlBottom)
        Me.pnlMain.Controls.Add(Me.pnlAccount)
        Me.pnlMain.Controls.Add(Me.pnlWebsite)
        Me.pnlMain.Controls.Add(Me.pnlBasic)
        Me.pnlMain.Location = New System.Drawing.Point(2, 32)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(999, 732)
        Me.pnlMain.TabIndex = 55
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.Transparent
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Controls.Add(Me.btnCancle)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 691)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(999, 41)
        Me.pnlBottom.TabIndex = 58
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.BindingForm = Nothing
        Me.btnOK.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.btnOK.Location = New System.Drawing.Point(830, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnOK.Selectable = True
        Me.btnOK.Size = New System.Drawing.Size(70, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.tbAdriftIconWhenHover = False
        Me.btnOK.tbAutoSize = False
        Me.btnOK.tbAutoSizeEx = False
        Me.btnOK.tbBackgroundImage = My.Resources.Resources.button_default
        Me.btnOK.tbBackgroundImageState = Welmero.Components.ImageState.FourState
        Me.btnOK.tbBadgeNumber = 0
        Me.btnOK.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnOK.tbIconHoldPlace = True
        Me.btnOK.tbIconImage = Nothing
        Me.btnOK.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnOK.tbIconMore = False
        Me.btnOK.tbIconMouseDown = Nothing
        Me.btnOK.tbIconMouseHover = Nothing
        Me.btnOK.tbIconMouseLeave = Nothing
        Me.btnOK.tbIconPlaceText = 5
        Me.btnOK.tbImageMouseDown = Nothing
        Me.btnOK.tbImageMouseHover = Nothing
        Me.btnOK.tbImageMouseLeave = Nothing
        Me.btnOK.tbShadow = False
        Me.btnOK.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.btnOK.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.btnOK.tbShowToolTipOnButton = False
        Me.btnOK.tbSplit = "保  存"
        Me.btnOK.tbText = "保  存"
        Me.btnOK.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.tbTextColor = System.Drawing.Color.Black
        Me.btnOK.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnOK.tbTextColorDown = System.Drawing.Color.Black
        Me.btnOK.tbTextColorHover = System.Drawing.Color.Black
        Me.btnOK.tbTextEnable = False
        Me.btnOK.tbTextMouseDownPlace = 0
        Me.btnOK.tbToolTip = ""
        Me.btnOK.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btnOK.tbToolTipFont = New System.Drawing.Font("宋体", 9.0!)
        Me.btnOK.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancle
        '
        Me.btnCancle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancle.BackColor = System.Drawing.Color.Transparent
        Me.btnCancle.BindingForm = Nothing
        Me.btnCancle.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.btnCancle.Location = New System.Drawing.Point(914, 6)
        Me.btnCancle.Name = "btnCancle"
        Me.btnCancle.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnCancle.Selectable = True
        Me.btnCancle.Size = New System.Drawing.Size(70, 25)
        Me.btnCancle.TabIndex = 5
        Me.btnCancle.tbAdriftIconWhenHover = False
        Me.btnCancle.tbAutoSize = False
        Me.btnCancle.tbAutoSizeEx = False
        Me.btnCancle.tbBackgroundImage = My.Resources.Resources.button_default
        Me.btnCancle.tbBackgroundImageState = Welmero.Components.ImageState.FourState
        Me.btnCancle.tbBadgeNumber = 0
        Me.btnCancle.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnCancle.tbIconHoldPlace = True
        Me.btnCancle.tbIconImage = Nothing
        Me.btnCancle.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancle.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnCancle.tbIconMore = False
        Me.btnCancle.tbIconMouseDown = Nothing
        Me.btnCancle.tbIconMouseHover = Nothing
        Me.btnCancle.tbIconMouseLeave = Nothing
        Me.btnCancle.tbIconPlaceText = 5
        Me.btnCancle.tbImageMouseDown = Nothing
        Me.btnCancle.tbImageMouseHover = Nothing
        Me.btnCancle.tbImageMouseLeave = Nothing
        Me.btnCancle.tbShadow = False
        Me.btnCancle.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.btnCancle.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.btnCancle.tbShowToolTipOnButton = False
        Me.btnCancle.tbSplit = "取  消"
        Me.btnCancle.tbText = "取  消"
        Me.btnCancle.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancle.tbTextColor = System.Drawing.Color.Black
        Me.btnCancle.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnCancle.tbTextColorDown = System.Drawing.Color.Black
        Me.btnCancle.tbTextColorHover = System.Drawing.Color.Black
        Me.btnCancle.tbTextEnable = False
        Me.btnCancle.tbTextMouseDownPlace = 0
        Me.btnCancle.tbToolTip = ""
        Me.btnCancle.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btnCancle.tbToolTipFont = New System.Drawing.Font("宋体", 9.0!)
        Me.btnCancle.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlAccount
        '
        Me.pnlAccount.BackColor = System.Drawing.Color.Transparent
        Me.pnlAccount.Controls.Add(Me.lblNetDiskDescription)
        Me.pnlAccount.Controls.Add(Me.txtDBankPwd)
        Me.pnlAccount.Controls.Add(Me.lblDBankPwd)
        Me.pnlAccount.Controls.Add(Me.txtDBankAccount)
        Me.pnlAccount.Controls.Add(Me.lblDBankAccount)
        Me.pnlAccount.Controls.Add(Me.txt115Pwd)
        Me.pnlAccount.Controls.Add(Me.lbl115Pwd)
        Me.pnlAccount.Controls.Add(Me.txt115Account)
        Me.pnlAccount.Controls.Add(Me.lbl115Account)
        Me.pnlAccount.Controls.Add(Me.PictureBox10)
        Me.pnlAccount.Controls.Add(Me.lblDBank)
        Me.pnlAccount.Controls.Add(Me.PictureBox9)
        Me.pnlAccount.Controls.Add(Me.lbl115)
        Me.pnlAccount.Location = New System.Drawing.Point(0, 388)
        Me.pnlAccount.Name = "pnlAccount"
        Me.pnlAccount.Size = New System.Drawing.Size(490, 296)
        Me.pnlAccount.TabIndex = 57
        '
        'lblNetDiskDescription
        '
        Me.lblNetDiskDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNetDiskDescription.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblNetDiskDescription.Location = New System.Drawing.Point(35, 18)
        Me.lblNetDiskDescription.Name = "lblNetDiskDescription"
        Me.lblNetDiskDescription.Size = New System.Drawing.Size(396, 52)
        Me.lblNetDiskDescription.TabIndex = 27
        Me.lblNetDiskDescription.Text = ""
        Me.lblNetDiskDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDBankPwd
        '
        Me.txtDBankPwd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDBankPwd.BackColor = System.Drawing.Color.White
        Me.txtDBankPwd.BorderColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.txtDBankPwd.BorderColorFocus = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtDBankPwd.BorderColorFocusIn = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txtDBankPwd.BorderStyle = Welmero.Components.tbBorderStyle.InsideFill
        Me.txtDBankPwd.ForeColor = System.Drawing.Color.Black
        Me.txtDBankPwd.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtDBankPwd.Location = New System.Drawing.Point(308, 235)
        Me.txtDBankPwd.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDBankPwd.MaxLength = 32767
        Me.txtDBankPwd.Name = "txtDBankPwd"
        Me.txtDBankPwd.PasswordChar = "*"c
        Me.txtDBankPwd.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDBankPwd.Size = New System.Drawing.Size(153, 25)
        Me.txtDBankPwd.TabIndex = 26
        Me.txtDBankPwd.Tag = Nothing
        Me.txtDBankPwd.tbAutoTab = Welmero.Components.tbTextBox.AutoTabType.ALL
        Me.txtDBankPwd.tbMaxLength = 256
        Me.txtDBankPwd.tbReadOnly = Welmero.Components.tbTextBox.ReadOnlyType.Enable
        Me.txtDBankPwd.tbSelMark = True
        Me.txtDBankPwd.tbTextBind = ""
        Me.txtDBankPwd.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDBankPwd.TextFormat = Welmero.Components.tbTextFormat.TypeString
        Me.txtDBankPwd.TextTip = ""
        Me.txtDBankPwd.Visible = False
        '
        'lblDBankPwd
        '
        Me.lblDBankPwd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDBankPwd.AutoSize = True
        Me.lblDBankPwd.Location = New System.Drawing.Point(264, 241)
        Me.lblDBankPwd.Name = "lblDBankPwd"
        Me.lblDBankPwd.Size = New System.Drawing.Size(41, 12)
        Me.lblDBankPwd.TabIndex = 25
        Me.lblDBankPwd.Text = "密码："
        Me.lblDBankPwd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDBankPwd.Visible = False
        '
        'txtDBankAccount
        '
        Me.txtDBankAccount.BackColor = System.Drawing.Color.White
        Me.txtDBankAccount.BorderColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.txtDBankAccount.BorderColorFocus = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtDBankAccount.BorderColorFocusIn = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txtDBankAccount.BorderStyle = Welmero.Components.tbBorderStyle.InsideFill
        Me.txtDBankAccount.ForeColor = System.Drawing.Color.Black
        Me.txtDBankAccount.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtDBankAccount.Location = New System.Drawing.Point(94, 235)
        Me.txtDBankAccount.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDBankAccount.MaxLength = 32767
        Me.txtDBankAccount.Name = "txtDBankAccount"
        Me.txtDBankAccount.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDBankAccount.Size = New System.Drawing.Size(153, 25)
        Me.txtDBankAccount.TabIndex = 24
        Me.txtDBankAccount.Tag = Nothing
        Me.txtDBankAccount.tbAutoTab = Welmero.Components.tbTextBox.AutoTabType.ALL
        Me.txtDBankAccount.tbMaxLength = 256
        Me.txtDBankAccount.tbReadOnly = Welmero.Components.tbTextBox.ReadOnlyType.Enable
        Me.txtDBankAccount.tbSelMark = True
        Me.txtDBankAccount.tbTextBind = ""
        Me.txtDBankAccount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDBankAccount.TextFormat = Welmero.Components.tbTextFormat.TypeString
        Me.txtDBankAccount.TextTip = ""
        Me.txtDBankAccount.Visible = False
        '
        'lblDBankAccount
        '
        Me.lblDBankAccount.AutoSize = True
        Me.lblDBankAccount.Location = New System.Drawing.Point(52, 241)
        Me.lblDBankAccount.Name = "lblDBankAccount"
        Me.lblDBankAccount.Size = New System.Drawing.Size(41, 12)
        Me.lblDBankAccount.TabIndex = 23
        Me.lblDBankAccount.Text = "账号："
        Me.lblDBankAccount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDBankAccount.Visible = False
        '
        'txt115Pwd
        '
        Me.txt115Pwd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt115Pwd.BackColor = System.Drawing.Color.White
        Me.txt115Pwd.BorderColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.txt115Pwd.BorderColorFocus = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txt115Pwd.BorderColorFocusIn = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txt115Pwd.BorderStyle = Welmero.Components.tbBorderStyle.InsideFill
        Me.txt115Pwd.ForeColor = System.Drawing.Color.Black
        Me.txt115Pwd.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txt115Pwd.Location = New System.Drawing.Point(308, 126)
        Me.txt115Pwd.Margin = New System.Windows.Forms.Padding(0)
        Me.txt115Pwd.MaxLength = 32767
        Me.txt115Pwd.Name = "txt115Pwd"
        Me.txt115Pwd.PasswordChar = "*"c
        Me.txt115Pwd.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txt115Pwd.Size = New System.Drawing.Size(153, 25)
        Me.txt115Pwd.TabIndex = 22
        Me.txt115Pwd.Tag = Nothing
        Me.txt115Pwd.tbAutoTab = Welmero.Components.tbTextBox.AutoTabType.ALL
        Me.txt115Pwd.tbMaxLength = 256
        Me.txt115Pwd.tbReadOnly = Welmero.Components.tbTextBox.ReadOnlyType.Enable
        Me.txt115Pwd.tbSelMark = True
        Me.txt115Pwd.tbTextBind = ""
        Me.txt115Pwd.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt115Pwd.TextFormat = Welmero.Components.tbTextFormat.TypeString
        Me.txt115Pwd.TextTip = ""
        '
        'lbl115Pwd
        '
        Me.lbl115Pwd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl115Pwd.Location = New System.Drawing.Point(260, 131)
        Me.lbl115Pwd.Name = "lbl115Pwd"
        Me.lbl115Pwd.Size = New System.Drawing.Size(46, 15)
        Me.lbl115Pwd.TabIndex = 21
        Me.lbl115Pwd.Text = "密码："
        Me.lbl115Pwd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt115Account
        '
        Me.txt115Account.BackColor = System.Drawing.Color.White
        Me.txt115Account.BorderColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.txt115Account.BorderColorFocus = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txt115Account.BorderColorFocusIn = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txt115Account.BorderStyle = Welmero.Components.tbBorderStyle.InsideFill
        Me.txt115Account.ForeColor = System.Drawing.Color.Black
        Me.txt115Account.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txt115Account.Location = New System.Drawing.Point(94, 126)
        Me.txt115Account.Margin = New System.Windows.Forms.Padding(0)
        Me.txt115Account.MaxLength = 32767
        Me.txt115Account.Name = "txt115Account"
        Me.txt115Account.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txt115Account.Size = New System.Drawing.Size(153, 25)
        Me.txt115Account.TabIndex = 20
        Me.txt115Account.Tag = Nothing
        Me.txt115Account.tbAutoTab = Welmero.Components.tbTextBox.AutoTabType.ALL
        Me.txt115Account.tbMaxLength = 256
        Me.txt115Account.tbReadOnly = Welmero.Components.tbTextBox.ReadOnlyType.Enable
        Me.txt115Account.tbSelMark = True
        Me.txt115Account.tbTextBind = ""
        Me.txt115Account.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt115Account.TextFormat = Welmero.Components.tbTextFormat.TypeString
        Me.txt115Account.TextTip = ""
        '
        'lbl115Account
        '
        Me.lbl115Account.Location = New System.Drawing.Point(46, 131)
        Me.lbl115Account.Name = "lbl115Account"
        Me.lbl115Account.Size = New System.Drawing.Size(46, 15)
        Me.lbl115Account.TabIndex = 19
        Me.lbl115Account.Text = "账号："
        Me.lbl115Account.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox10
        '
        Me.PictureBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox10.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox10.Image = My.Resources.Resources.split_horizon
        Me.PictureBox10.Location = New System.Drawing.Point(94, 200)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(371, 1)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox10.TabIndex = 18
        Me.PictureBox10.TabStop = False
        Me.PictureBox10.Visible = False
        '
        'lblDBank
        '
        Me.lblDBank.AutoSize = True
        Me.lblDBank.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblDBank.Location = New System.Drawing.Point(35, 193)
        Me.lblDBank.Name = "lblDBank"
        Me.lblDBank.Size = New System.Drawing.Size(35, 12)
        Me.lblDBank.TabIndex = 17
        Me.lblDBank.Text = "金库:"
        Me.lblDBank.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDBank.Visible = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox9.Image = My.Resources.Resources.split_horizon
        Me.PictureBox9.Location = New System.Drawing.Point(94, 95)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(367, 1)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox9.TabIndex = 16
        Me.PictureBox9.TabStop = False
        '
        'lbl115
        '
        Me.lbl115.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl115.Location = New System.Drawing.Point(35, 88)
        Me.lbl115.Name = "lbl115"
        Me.lbl115.Size = New System.Drawing.Size(52, 15)
        Me.lbl115.TabIndex = 15
        Me.lbl115.Text = "115:"
        Me.lbl115.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlWebsite
        '
        Me.pnlWebsite.BackColor = System.Drawing.Color.Transparent
        Me.pnlWebsite.Controls.Add(Me.PictureBox1)
        Me.pnlWebsite.Controls.Add(Me.txtWebsiteContent)
        Me.pnlWebsite.Controls.Add(Me.lblWebsiteTitle)
        Me.pnlWebsite.Controls.Add(Me.lblWebsiteInfo)
        Me.pnlWebsite.Location = New System.Drawing.Point(508, 2)
        Me.pnlWebsite.Name = "pnlWebsite"
        Me.pnlWebsite.Size = New System.Drawing.Size(490, 380)
        Me.pnlWebsite.TabIndex = 56
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.split_horizon
        Me.PictureBox1.Location = New System.Drawing.Point(106, 96)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(345, 1)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 31
        Me.PictureBox1.TabStop = False
        '
        'txtWebsiteContent
        '
        Me.txtWebsiteContent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWebsiteContent.BackColor = System.Drawing.Color.White
        Me.txtWebsiteContent.BorderColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.txtWebsiteContent.BorderColorFocus = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtWebsiteContent.BorderColorFocusIn = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txtWebsiteContent.BorderStyle = Welmero.Components.tbBorderStyle.InsideFill
        Me.txtWebsiteContent.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.txtWebsiteContent.ForeColor = System.Drawing.Color.Black
        Me.txtWebsiteContent.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtWebsiteContent.Location = New System.Drawing.Point(66, 110)
        Me.txtWebsiteContent.Margin = New System.Windows.Forms.Padding(0)
        Me.txtWebsiteContent.MaxLength = 32767
        Me.txtWebsiteContent.Multiline = True
        Me.txtWebsiteContent.Name = "txtWebsiteContent"
        Me.txtWebsiteContent.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtWebsiteContent.Size = New System.Drawing.Size(363, 192)
        Me.txtWebsiteContent.TabIndex = 30
        Me.txtWebsiteContent.Tag = Nothing
        Me.txtWebsiteContent.tbAutoTab = Welmero.Components.tbTextBox.AutoTabType.ALL
        Me.txtWebsiteContent.tbMaxLength = 2000
        Me.txtWebsiteContent.tbReadOnly = Welmero.Components.tbTextBox.ReadOnlyType.Enable
        Me.txtWebsiteContent.tbSelMark = True
        Me.txtWebsiteContent.tbTextBind = ""
        Me.txtWebsiteContent.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWebsiteContent.TextFormat = Welmero.Components.tbTextFormat.TypeString
        Me.txtWebsiteContent.TextTip = ""
        '
        'lblWebsiteTitle
        '
        Me.lblWebsiteTitle.Location = New System.Drawing.Point(35, 89)
        Me.lblWebsiteTitle.Name = "lblWebsiteTitle"
        Me.lblWebsiteTitle.Size = New System.Drawing.Size(58, 15)
        Me.lblWebsiteTitle.TabIndex = 29
        Me.lblWebsiteTitle.Text = resources.GetString("lblWebsiteTitle.Text")
        '
        'lblWebsiteInfo
        '
        Me.lblWebsiteInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWebsiteInfo.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblWebsiteInfo.Location = New System.Drawing.Point(35, 12)
        Me.lblWebsiteInfo.Name = "lblWebsiteInfo"
        Me.lblWebsiteInfo.Size = New System.Drawing.Size(416, 66)
        Me.lblWebsiteInfo.TabIndex = 28
        Me.lblWebsiteInfo.Text = "密码："
        Me.lblWebsiteInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBasic
        '
        Me.pnlBasic.BackColor = System.Drawing.Color.Transparent
        Me.pnlBasic.Controls.Add(Me.chkLinkIPA)
        Me.pnlBasic.Controls.Add(Me.rdbMini)
        Me.pnlBasic.Controls.Add(Me.rdbExist)
        Me.pnlBasic.Controls.Add(Me.chkSound)
        Me.pnlBasic.Controls.Add(Me.chkForm)
        Me.pnlBasic.Controls.Add(Me.chkClipboard)
        Me.pnlBasic.Controls.Add(Me.chkBHOTag)
        Me.pnlBasic.Controls.Add(Me.chkBHOSwitch)
        Me.pnlBasic.Controls.Add(Me.chkRemember)
        Me.pnlBasic.Controls.Add(Me.chkAutoInstall)
        Me.pnlBasic.Controls.Add(Me.PictureBox4)
        Me.pnlBasic.Controls.Add(Me.lblCommon)
        Me.pnlBasic.Controls.Add(Me.PictureBox3)
        Me.pnlBasic.Controls.Add(Me.Label2)
        Me.pnlBasic.Controls.Add(Me.PictureBox2)
        Me.pnlBasic.Controls.Add(Me.lblBrowser)
        Me.pnlBasic.Controls.Add(Me.txtDownFolder)
        Me.pnlBasic.Controls.Add(Me.lblDownFolder)
        Me.pnlBasic.Controls.Add(Me.lblDownTask)
        Me.pnlBasic.Controls.Add(Me.btnOpenDownFolder)
        Me.pnlBasic.Controls.Add(Me.cmbLang)
        Me.pnlBasic.Controls.Add(Me.btnSelectDownFolder)
        Me.pnlBasic.Controls.Add(Me.txtTaskMum)
        Me.pnlBasic.Controls.Add(Me.lblTaskNum)
        Me.pnlBasic.Location = New System.Drawing.Point(0, 2)
        Me.pnlBasic.Name = "pnlBasic"
        Me.pnlBasic.Size = New System.Drawing.Size(490, 380)
        Me.pnlBasic.TabIndex = 55
        '
        'chkLinkIPA
        '
        Me.chkLinkIPA.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkLinkIPA.BackColor = System.Drawing.Color.Transparent
        Me.chkLinkIPA.Checked = True
        Me.chkLinkIPA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLinkIPA.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.chkLinkIPA.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.chkLinkIPA.Location = New System.Drawing.Point(77, 54)
        Me.chkLinkIPA.Name = "chkLinkIPA"
        Me.chkLinkIPA.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.chkLinkIPA.Size = New System.Drawing.Size(179, 18)
        Me.chkLinkIPA.TabIndex = 67
        Me.chkLinkIPA.tbAdriftIconWhenHover = False
        Me.chkLinkIPA.tbAutoSize = False
        Me.chkLinkIPA.tbAutoSizeEx = False
        Me.chkLinkIPA.tbIconChecked = CType(resources.GetObject("chkLinkIPA.tbIconChecked"), System.Drawing.Image)
        Me.chkLinkIPA.tbIconCheckedMouseDown = Nothing
        Me.chkLinkIPA.tbIconCheckedMouseHover = Nothing
        Me.chkLinkIPA.tbIconCheckedMouseLeave = Nothing
        Me.chkLinkIPA.tbIconCheckedState = Welmero.Components.ImageState.FourState
        Me.chkLinkIPA.tbIconHoldPlace = True
        Me.chkLinkIPA.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLinkIPA.tbIconPlaceText = 1
        Me.chkLinkIPA.tbIconUnChecked = CType(resources.GetObject("chkLinkIPA.tbIconUnChecked"), System.Drawing.Image)
        Me.chkLinkIPA.tbIconUnCheckedMouseDown = Nothing
        Me.chkLinkIPA.tbIconUnCheckedMouseHover = Nothing
        Me.chkLinkIPA.tbIconUnCheckedMouseLeave = Nothing
        Me.chkLinkIPA.tbIconUnCheckedState = Welmero.Components.ImageState.FourState
        Me.chkLinkIPA.tbImageBackground = Nothing
        Me.chkLinkIPA.tbImageBackgroundState = Welmero.Components.ImageState.TwoState
        Me.chkLinkIPA.tbImageCheckedMouseDown = Nothing
        Me.chkLinkIPA.tbImageCheckedMouseHover = Nothing
        Me.chkLinkIPA.tbImageCheckedMouseLeave = Nothing
        Me.chkLinkIPA.tbImageUnCheckedMouseDown = Nothing
        Me.chkLinkIPA.tbImageUnCheckedMouseHover = Nothing
        Me.chkLinkIPA.tbImageUnCheckedMouseLeave = Nothing
        Me.chkLinkIPA.tbReadOnly = False
        Me.chkLinkIPA.tbShadow = False
        Me.chkLinkIPA.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.chkLinkIPA.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.chkLinkIPA.tbSplit = "记住登录用户名和密码"
        Me.chkLinkIPA.tbToolTip = ""
        Me.chkLinkIPA.Text = "记住登录用户名和密码"
        Me.chkLinkIPA.UseVisualStyleBackColor = False
        '
        'rdbMini
        '
        Me.rdbMini.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbMini.Checked = True
        Me.rdbMini.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.rdbMini.Location = New System.Drawing.Point(129, 173)
        Me.rdbMini.Name = "rdbMini"
        Me.rdbMini.Size = New System.Drawing.Size(109, 22)
        Me.rdbMini.TabIndex = 66
        Me.rdbMini.TabStop = True
        Me.rdbMini.tbAdriftIconWhenHover = False
        Me.rdbMini.tbAutoSize = False
        Me.rdbMini.tbBadgeNumber = 0
        Me.rdbMini.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.rdbMini.tbIconCheckedImage = My.Resources.Resources.radiobutton_true
        Me.rdbMini.tbIconCheckedImageState = Welmero.Components.ImageState.ThreeState
        Me.rdbMini.tbIconCheckedMouseDown = Nothing
        Me.rdbMini.tbIconCheckedMouseHover = Nothing
        Me.rdbMini.tbIconCheckedMouseLeave = Nothing
        Me.rdbMini.tbIconHoldPlace = True
        Me.rdbMini.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rdbMini.tbIconPlaceText = 5
        Me.rdbMini.tbIconUnCheckedImage = My.Resources.Resources.radiobutton_false
        Me.rdbMini.tbIconUnCheckedImageState = Welmero.Components.ImageState.ThreeState
        Me.rdbMini.tbIconUnCheckedMouseDown = Nothing
        Me.rdbMini.tbIconUnCheckedMouseHover = Nothing
        Me.rdbMini.tbIconUnCheckedMouseLeave = Nothing
        Me.rdbMini.tbImageBackground = Nothing
        Me.rdbMini.tbImageBackgroundState = Welmero.Components.ImageState.TwoState
        Me.rdbMini.tbImageCheckedMouseDown = Nothing
        Me.rdbMini.tbImageCheckedMouseHover = Nothing
        Me.rdbMini.tbImageCheckedMouseLeave = Nothing
        Me.rdbMini.tbImageUnCheckedMouseDown = Nothing
        Me.rdbMini.tbImageUnCheckedMouseHover = Nothing
        Me.rdbMini.tbImageUnCheckedMouseLeave = Nothing
        Me.rdbMini.tbShadow = False
        Me.rdbMini.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.rdbMini.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.rdbMini.tbSpace = 5
        Me.rdbMini.tbSplit = ""
        Me.rdbMini.tbToolTip = ""
        Me.rdbMini.Text = ""
        Me.rdbMini.UseVisualStyleBackColor = True
        '
        'rdbExist
        '
        Me.rdbExist.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbExist.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.rdbExist.Location = New System.Drawing.Point(261, 173)
        Me.rdbExist.Name = "rdbExist"
        Me.rdbExist.Size = New System.Drawing.Size(94, 22)
        Me.rdbExist.TabIndex = 65
        Me.rdbExist.tbAdriftIconWhenHover = False
        Me.rdbExist.tbAutoSize = False
        Me.rdbExist.tbBadgeNumber = 0
        Me.rdbExist.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.rdbExist.tbIconCheckedImage = My.Resources.Resources.radiobutton_true
        Me.rdbExist.tbIconCheckedImageState = Welmero.Components.ImageState.ThreeState
        Me.rdbExist.tbIconCheckedMouseDown = Nothing
        Me.rdbExist.tbIconCheckedMouseHover = Nothing
        Me.rdbExist.tbIconCheckedMouseLeave = Nothing
        Me.rdbExist.tbIconHoldPlace = True
        Me.rdbExist.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rdbExist.tbIconPlaceText = 5
        Me.rdbExist.tbIconUnCheckedImage = My.Resources.Resources.radiobutton_false
        Me.rdbExist.tbIconUnCheckedImageState = Welmero.Components.ImageState.ThreeState
        Me.rdbExist.tbIconUnCheckedMouseDown = Nothing
        Me.rdbExist.tbIconUnCheckedMouseHover = Nothing
        Me.rdbExist.tbIconUnCheckedMouseLeave = Nothing
        Me.rdbExist.tbImageBackground = Nothing
        Me.rdbExist.tbImageBackgroundState = Welmero.Components.ImageState.TwoState
        Me.rdbExist.tbImageCheckedMouseDown = Nothing
        Me.rdbExist.tbImageCheckedMouseHover = Nothing
        Me.rdbExist.tbImageCheckedMouseLeave = Nothing
        Me.rdbExist.tbImageUnCheckedMouseDown = Nothing
        Me.rdbExist.tbImageUnCheckedMouseHover = Nothing
        Me.rdbExist.tbImageUnCheckedMouseLeave = Nothing
        Me.rdbExist.tbShadow = False
        Me.rdbExist.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.rdbExist.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.rdbExist.tbSpace = 5
        Me.rdbExist.tbSplit = "仅下载"
        Me.rdbExist.tbToolTip = ""
        Me.rdbExist.Text = "仅下载"
        Me.rdbExist.UseVisualStyleBackColor = True
        '
        'chkSound
        '
        Me.chkSound.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkSound.BackColor = System.Drawing.Color.Transparent
        Me.chkSound.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkSound.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.chkSound.Location = New System.Drawing.Point(261, 303)
        Me.chkSound.Name = "chkSound"
        Me.chkSound.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.chkSound.Size = New System.Drawing.Size(147, 18)
        Me.chkSound.TabIndex = 64
        Me.chkSound.tbAdriftIconWhenHover = False
        Me.chkSound.tbAutoSize = False
        Me.chkSound.tbAutoSizeEx = False
        Me.chkSound.tbIconChecked = CType(resources.GetObject("chkSound.tbIconChecked"), System.Drawing.Image)
        Me.chkSound.tbIconCheckedMouseDown = Nothing
        Me.chkSound.tbIconCheckedMouseHover = Nothing
        Me.chkSound.tbIconCheckedMouseLeave = Nothing
        Me.chkSound.tbIconCheckedState = Welmero.Components.ImageState.FourState
        Me.chkSound.tbIconHoldPlace = True
        Me.chkSound.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSound.tbIconPlaceText = 1
        Me.chkSound.tbIconUnChecked = CType(resources.GetObject("chkSound.tbIconUnChecked"), System.Drawing.Image)
        Me.chkSound.tbIconUnCheckedMouseDown = Nothing
        Me.chkSound.tbIconUnCheckedMouseHover = Nothing
        Me.chkSound.tbIconUnCheckedMouseLeave = Nothing
        Me.chkSound.tbIconUnCheckedState = Welmero.Components.ImageState.FourState
        Me.chkSound.tbImageBackground = Nothing
        Me.chkSound.tbImageBackgroundState = Welmero.Components.ImageState.TwoState
        Me.chkSound.tbImageCheckedMouseDown = Nothing
        Me.chkSound.tbImageCheckedMouseHover = Nothing
        Me.chkSound.tbImageCheckedMouseLeave = Nothing
        Me.chkSound.tbImageUnCheckedMouseDown = Nothing
        Me.chkSound.tbImageUnCheckedMouseHover = Nothing
        Me.chkSound.tbImageUnCheckedMouseLeave = Nothing
        Me.chkSound.tbReadOnly = False
        Me.chkSound.tbShadow = False
        Me.chkSound.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.chkSound.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.chkSound.tbSplit = ""
        Me.chkSound.tbToolTip = ""
        Me.chkSound.Text = ""
        Me.chkSound.UseVisualStyleBackColor = False
        '
        'chkForm
        '
        Me.chkForm.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkForm.BackColor = System.Drawing.Color.Transparent
        Me.chkForm.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkForm.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.chkForm.Location = New System.Drawing.Point(77, 303)
        Me.chkForm.Name = "chkForm"
        Me.chkForm.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.chkForm.Size = New System.Drawing.Size(158, 18)
        Me.chkForm.TabIndex = 63
        Me.chkForm.tbAdriftIconWhenHover = False
        Me.chkForm.tbAutoSize = False
        Me.chkForm.tbAutoSizeEx = False
        Me.chkForm.tbIconChecked = CType(resources.GetObject("chkForm.tbIconChecked"), System.Drawing.Image)
        Me.chkForm.tbIconCheckedMouseDown = Nothing
        Me.chkForm.tbIconCheckedMouseHover = Nothing
        Me.chkForm.tbIconCheckedMouseLeave = Nothing
        Me.chkForm.tbIconCheckedState = Welmero.Components.ImageState.FourState
        Me.chkForm.tbIconHoldPlace = True
        Me.chkForm.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkForm.tbIconPlaceText = 1
        Me.chkForm.tbIconUnChecked = CType(resources.GetObject("chkForm.tbIconUnChecked"), System.Drawing.Image)
        Me.chkForm.tbIconUnCheckedMouseDown = Nothing
        Me.chkForm.tbIconUnCheckedMouseHover = Nothing
        Me.chkForm.tbIconUnCheckedMouseLeave = Nothing
        Me.chkForm.tbIconUnCheckedState = Welmero.Components.ImageState.FourState
        Me.chkForm.tbImageBackground = Nothing
        Me.chkForm.tbImageBackgroundState = Welmero.Components.ImageState.TwoState
        Me.chkForm.tbImageCheckedMouseDown = Nothing
        Me.chkForm.tbImageCheckedMouseHover = Nothing
        Me.chkForm.tbImageCheckedMouseLeave = Nothing
        Me.chkForm.tbImageUnCheckedMouseDown = Nothing
        Me.chkForm.tbImageUnCheckedMouseHover = Nothing
        Me.chkForm.tbImageUnCheckedMouseLeave = Nothing
        Me.chkForm.tbReadOnly = False
        Me.chkForm.tbShadow = False
        Me.chkForm.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.chkForm.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.chkForm.tbSplit = "Tab锁定"
        Me.chkForm.tbToolTip = ""
        Me.chkForm.Text = "Tab锁定"
        Me.chkForm.UseVisualStyleBackColor = False
        '
        'chkClipboard
        '
        Me.chkClipboard.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkClipboard.BackColor = System.Drawing.Color.Transparent
        Me.chkClipboard.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkClipboard.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.chkClipboard.Location = New System.Drawing.Point(77, 264)
        Me.chkClipboard.Name = "chkClipboard"
        Me.chkClipboard.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.chkClipboard.Size = New System.Drawing.Size(291, 18)
        Me.chkClipboard.TabIndex = 62
        Me.chkClipboard.tbAdriftIconWhenHover = False
        Me.chkClipboard.tbAutoSize = False
        Me.chkClipboard.tbAutoSizeEx = False
        Me.chkClipboard.tbIconChecked = CType(resources.GetObject("chkClipboard.tbIconChecked"), System.Drawing.Image)
        Me.chkClipboard.tbIconCheckedMouseDown = Nothing
        Me.chkClipboard.tbIconCheckedMouseHover = Nothing
        Me.chkClipboard.tbIconCheckedMouseLeave = Nothing
        Me.chkClipboard.tbIconCheckedState = Welmero.Components.ImageState.FourState
        Me.chkClipboard.tbIconHoldPlace = True
        Me.chkClipboard.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClipboard.tbIconPlaceText = 1
        Me.chkClipboard.tbIconUnChecked = CType(resources.GetObject("chkClipboard.tbIconUnChecked"), System.Drawing.Image)
        Me.chkClipboard.tbIconUnCheckedMouseDown = Nothing
        Me.chkClipboard.tbIconUnCheckedMouseHover = Nothing
        Me.chkClipboard.tbIconUnCheckedMouseLeave = Nothing
        Me.chkClipboard.tbIconUnCheckedState = Welmero.Components.ImageState.FourState
        Me.chkClipboard.tbImageBackground = Nothing
        Me.chkClipboard.tbImageBackgroundState = Welmero.Components.ImageState.TwoState
        Me.chkClipboard.tbImageCheckedMouseDown = Nothing
        Me.chkClipboard.tbImageCheckedMouseHover = Nothing
        Me.chkClipboard.tbImageCheckedMouseLeave = Nothing
        Me.chkClipboard.tbImageUnCheckedMouseDown = Nothing
        Me.chkClipboard.tbImageUnCheckedMouseHover = Nothing
        Me.chkClipboard.tbImageUnCheckedMouseLeave = Nothing
        Me.chkClipboard.tbReadOnly = False
        Me.chkClipboard.tbShadow = False
        Me.chkClipboard.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.chkClipboard.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.chkClipboard.tbSplit = ""
        Me.chkClipboard.tbToolTip = ""
        Me.chkClipboard.Text = ""
        Me.chkClipboard.UseVisualStyleBackColor = False
        '
        'chkBHOTag
        '
        Me.chkBHOTag.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkBHOTag.BackColor = System.Drawing.Color.Transparent
        Me.chkBHOTag.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkBHOTag.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.chkBHOTag.Location = New System.Drawing.Point(77, 237)
        Me.chkBHOTag.Name = "chkBHOTag"
        Me.chkBHOTag.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.chkBHOTag.Size = New System.Drawing.Size(179, 18)
        Me.chkBHOTag.TabIndex = 61
        Me.chkBHOTag.tbAdriftIconWhenHover = False
        Me.chkBHOTag.tbAutoSize = False
        Me.chkBHOTag.tbAutoSizeEx = False
        Me.chkBHOTag.tbIconChecked = CType(resources.GetObject("chkBHOTag.tbIconChecked"), System.Drawing.Image)
        Me.chkBHOTag.tbIconCheckedMouseDown = Nothing
        Me.chkBHOTag.tbIconCheckedMouseHover = Nothing
        Me.chkBHOTag.tbIconCheckedMouseLeave = Nothing
        Me.chkBHOTag.tbIconCheckedState = Welmero.Components.ImageState.FourState
        Me.chkBHOTag.tbIconHoldPlace = True
        Me.chkBHOTag.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBHOTag.tbIconPlaceText = 1
        Me.chkBHOTag.tbIconUnChecked = CType(resources.GetObject("chkBHOTag.tbIconUnChecked"), System.Drawing.Image)
        Me.chkBHOTag.tbIconUnCheckedMouseDown = Nothing
        Me.chkBHOTag.tbIconUnCheckedMouseHover = Nothing
        Me.chkBHOTag.tbIconUnCheckedMouseLeave = Nothing
        Me.chkBHOTag.tbIconUnCheckedState = Welmero.Components.ImageState.FourState
        Me.chkBHOTag.tbImageBackground = Nothing
        Me.chkBHOTag.tbImageBackgroundState = Welmero.Components.ImageState.TwoState
        Me.chkBHOTag.tbImageCheckedMouseDown = Nothing
        Me.chkBHOTag.tbImageCheckedMouseHover = Nothing
        Me.chkBHOTag.tbImageCheckedMouseLeave = Nothing
        Me.chkBHOTag.tbImageUnCheckedMouseDown = Nothing
        Me.chkBHOTag.tbImageUnCheckedMouseHover = Nothing
        Me.chkBHOTag.tbImageUnCheckedMouseLeave = Nothing
        Me.chkBHOTag.tbReadOnly = False
        Me.chkBHOTag.tbShadow = False
        Me.chkBHOTag.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.chkBHOTag.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.chkBHOTag.tbSplit = ""
        Me.chkBHOTag.tbToolTip = ""
        Me.chkBHOTag.Text = ""
        Me.chkBHOTag.UseVisualStyleBackColor = False
        '
        'chkBHOSwitch
        '
        Me.chkBHOSwitch.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkBHOSwitch.BackColor = System.Drawing.Color.Transparent
        Me.chkBHOSwitch.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkBHOSwitch.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.chkBHOSwitch.Location = New System.Drawing.Point(77, 210)
        Me.chkBHOSwitch.Name = "chkBHOSwitch"
        Me.chkBHOSwitch.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.chkBHOSwitch.Size = New System.Drawing.Size(203, 18)
        Me.chkBHOSwitch.TabIndex = 60
        Me.chkBHOSwitch.tbAdriftIconWhenHover = False
        Me.chkBHOSwitch.tbAutoSize = False
        Me.chkBHOSwitch.tbAutoSizeEx = False
        Me.chkBHOSwitch.tbIconChecked = CType(resources.GetObject("chkBHOSwitch.tbIconChecked"), System.Drawing.Image)
        Me.chkBHOSwitch.tbIconCheckedMouseDown = Nothing
        Me.chkBHOSwitch.tbIconCheckedMouseHover = Nothing
        Me.chkBHOSwitch.tbIconCheckedMouseLeave = Nothing
        Me.chkBHOSwitch.tbIconCheckedState = Welmero.Components.ImageState.FourState
        Me.chkBHOSwitch.tbIconHoldPlace = True
        Me.chkBHOSwitch.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBHOSwitch.tbIconPlaceText = 1
        Me.chkBHOSwitch.tbIconUnChecked = CType(resources.GetObject("chkBHOSwitch.tbIconUnChecked"), System.Drawing.Image)
        Me.chkBHOSwitch.tbIconUnCheckedMouseDown = Nothing
        Me.chkBHOSwitch.tbIconUnCheckedMouseHover = Nothing
        Me.chkBHOSwitch.tbIconUnCheckedMouseLeave = Nothing
        Me.chkBHOSwitch.tbIconUnCheckedState = Welmero.Components.ImageState.FourState
        Me.chkBHOSwitch.tbImageBackground = Nothing
        Me.chkBHOSwitch.tbImageBackgroundState = Welmero.Components.ImageState.TwoState
        Me.chkBHOSwitch.tbImageCheckedMouseDown = Nothing
        Me.chkBHOSwitch.tbImageCheckedMouseHover = Nothing
        Me.chkBHOSwitch.tbImageCheckedMouseLeave = Nothing
        Me.chkBHOSwitch.tbImageUnCheckedMouseDown = Nothing
        Me.chkBHOSwitch.tbImageUnCheckedMouseHover = Nothing
        Me.chkBHOSwitch.tbImageUnCheckedMouseLeave = Nothing
        Me.chkBHOSwitch.tbReadOnly = False
        Me.chkBHOSwitch.tbShadow = False
        Me.chkBHOSwitch.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.chkBHOSwitch.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.chkBHOSwitch.tbSplit = ""
        Me.chkBHOSwitch.tbToolTip = ""
        Me.chkBHOSwitch.Text = ""
        Me.chkBHOSwitch.UseVisualStyleBackColor = False
        '
        'chkRemember
        '
        Me.chkRemember.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkRemember.BackColor = System.Drawing.Color.Transparent
        Me.chkRemember.Checked = True
        Me.chkRemember.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRemember.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkRemember.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.chkRemember.Location = New System.Drawing.Point(77, 152)
        Me.chkRemember.Name = "chkRemember"
        Me.chkRemember.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.chkRemember.Size = New System.Drawing.Size(143, 18)
        Me.chkRemember.TabIndex = 59
        Me.chkRemember.tbAdriftIconWhenHover = False
        Me.chkRemember.tbAutoSize = False
        Me.chkRemember.tbAutoSizeEx = False
        Me.chkRemember.tbIconChecked = CType(resources.GetObject("chkRemember.tbIconChecked"), System.Drawing.Image)
        Me.chkRemember.tbIconCheckedMouseDown = Nothing
        Me.chkRemember.tbIconCheckedMouseHover = Nothing
        Me.chkRemember.tbIconCheckedMouseLeave = Nothing
        Me.chkRemember.tbIconCheckedState = Welmero.Components.ImageState.FourState
        Me.chkRemember.tbIconHoldPlace = True
        Me.chkRemember.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRemember.tbIconPlaceText = 1
        Me.chkRemember.tbIconUnChecked = CType(resources.GetObject("chkRemember.tbIconUnChecked"), System.Drawing.Image)
        Me.chkRemember.tbIconUnCheckedMouseDown = Nothing
        Me.chkRemember.tbIconUnCheckedMouseHover = Nothing
        Me.chkRemember.tbIconUnCheckedMouseLeave = Nothing
        Me.chkRemember.tbIconUnCheckedState = Welmero.Components.ImageState.FourState
        Me.chkRemember.tbImageBackground = Nothing
        Me.chkRemember.tbImageBackgroundState = Welmero.Components.ImageState.TwoState
        Me.chkRemember.tbImageCheckedMouseDown = Nothing
        Me.chkRemember.tbImageCheckedMouseHover = Nothing
        Me.chkRemember.tbImageCheckedMouseLeave = Nothing
        Me.chkRemember.tbImageUnCheckedMouseDown = Nothing
        Me.chkRemember.tbImageUnCheckedMouseHover = Nothing
        Me.chkRemember.tbImageUnCheckedMouseLeave = Nothing
        Me.chkRemember.tbReadOnly = False
        Me.chkRemember.tbShadow = False
        Me.chkRemember.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.chkRemember.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.chkRemember.tbSplit = "记住密码，自动登录"
        Me.chkRemember.tbToolTip = ""
        Me.chkRemember.Text = "记住密码，自动登录"
        Me.chkRemember.UseVisualStyleBackColor = False
        '
        'chkAutoInstall
        '
        Me.chkAutoInstall.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAutoInstall.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoInstall.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.chkAutoInstall.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.chkAutoInstall.Location = New System.Drawing.Point(77, 26)
        Me.chkAutoInstall.Name = "chkAutoInstall"
        Me.chkAutoInstall.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.chkAutoInstall.Size = New System.Drawing.Size(158, 18)
        Me.chkAutoInstall.TabIndex = 58
        Me.chkAutoInstall.tbAdriftIconWhenHover = False
        Me.chkAutoInstall.tbAutoSize = False
        Me.chkAutoInstall.tbAutoSizeEx = False
        Me.chkAutoInstall.tbIconChecked = CType(resources.GetObject("chkAutoInstall.tbIconChecked"), System.Drawing.Image)
        Me.chkAutoInstall.tbIconCheckedMouseDown = Nothing
        Me.chkAutoInstall.tbIconCheckedMouseHover = Nothing
        Me.chkAutoInstall.tbIconCheckedMouseLeave = Nothing
        Me.chkAutoInstall.tbIconCheckedState = Welmero.Components.ImageState.FourState
        Me.chkAutoInstall.tbIconHoldPlace = True
        Me.chkAutoInstall.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoInstall.tbIconPlaceText = 1
        Me.chkAutoInstall.tbIconUnChecked = CType(resources.GetObject("chkAutoInstall.tbIconUnChecked"), System.Drawing.Image)
        Me.chkAutoInstall.tbIconUnCheckedMouseDown = Nothing
        Me.chkAutoInstall.tbIconUnCheckedMouseHover = Nothing
        Me.chkAutoInstall.tbIconUnCheckedMouseLeave = Nothing
        Me.chkAutoInstall.tbIconUnCheckedState = Welmero.Components.ImageState.FourState
        Me.chkAutoInstall.tbImageBackground = Nothing
        Me.chkAutoInstall.tbImageBackgroundState = Welmero.Components.ImageState.TwoState
        Me.chkAutoInstall.tbImageCheckedMouseDown = Nothing
        Me.chkAutoInstall.tbImageCheckedMouseHover = Nothing
        Me.chkAutoInstall.tbImageCheckedMouseLeave = Nothing
        Me.chkAutoInstall.tbImageUnCheckedMouseDown = Nothing
        Me.chkAutoInstall.tbImageUnCheckedMouseHover = Nothing
        Me.chkAutoInstall.tbImageUnCheckedMouseLeave = Nothing
        Me.chkAutoInstall.tbReadOnly = False
        Me.chkAutoInstall.tbShadow = False
        Me.chkAutoInstall.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.chkAutoInstall.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.chkAutoInstall.tbSplit = "打开连接自动安装"
        Me.chkAutoInstall.tbToolTip = ""
        Me.chkAutoInstall.Text = "打开连接自动安装"
        Me.chkAutoInstall.UseVisualStyleBackColor = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = My.Resources.Resources.split_horizon
        Me.PictureBox4.Location = New System.Drawing.Point(82, 17)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(380, 1)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 54
        Me.PictureBox4.TabStop = False
        '
        'lblCommon
        '
        Me.lblCommon.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblCommon.Location = New System.Drawing.Point(30, 11)
        Me.lblCommon.Name = "lblCommon"
        Me.lblCommon.Size = New System.Drawing.Size(35, 15)
        Me.lblCommon.TabIndex = 53
        Me.lblCommon.Text = "通用"
        Me.lblCommon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.split_horizon
        Me.PictureBox3.Location = New System.Drawing.Point(82, 291)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(380, 1)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 52
        Me.PictureBox3.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 285)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 15)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Tab锁定:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = My.Resources.Resources.split_horizon
        Me.PictureBox2.Location = New System.Drawing.Point(82, 203)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(380, 1)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 50
        Me.PictureBox2.TabStop = False
        '
        'lblBrowser
        '
        Me.lblBrowser.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblBrowser.Location = New System.Drawing.Point(19, 197)
        Me.lblBrowser.Name = "lblBrowser"
        Me.lblBrowser.Size = New System.Drawing.Size(46, 15)
        Me.lblBrowser.TabIndex = 49
        Me.lblBrowser.Text = "浏览器"
        Me.lblBrowser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDownFolder
        '
        Me.txtDownFolder.BackColor = System.Drawing.Color.White
        Me.txtDownFolder.BorderColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.txtDownFolder.BorderColorFocus = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtDownFolder.BorderColorFocusIn = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txtDownFolder.BorderStyle = Welmero.Components.tbBorderStyle.InsideFill
        Me.txtDownFolder.ForeColor = System.Drawing.Color.Black
        Me.txtDownFolder.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtDownFolder.Location = New System.Drawing.Point(145, 115)
        Me.txtDownFolder.MaxLength = 32767
        Me.txtDownFolder.Name = "txtDownFolder"
        Me.txtDownFolder.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDownFolder.Size = New System.Drawing.Size(257, 25)
        Me.txtDownFolder.TabIndex = 2
        Me.txtDownFolder.Tag = Nothing
        Me.txtDownFolder.tbAutoTab = Welmero.Components.tbTextBox.AutoTabType.ALL
        Me.txtDownFolder.tbMaxLength = 256
        Me.txtDownFolder.tbReadOnly = Welmero.Components.tbTextBox.ReadOnlyType.Enable
        Me.txtDownFolder.tbSelMark = True
        Me.txtDownFolder.tbTextBind = ""
        Me.txtDownFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDownFolder.TextFormat = Welmero.Components.tbTextFormat.TypeString
        Me.txtDownFolder.TextTip = ""
        '
        'lblDownFolder
        '
        Me.lblDownFolder.BackColor = System.Drawing.Color.Transparent
        Me.lblDownFolder.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.lblDownFolder.ForeColor = System.Drawing.Color.Black
        Me.lblDownFolder.Location = New System.Drawing.Point(79, 120)
        Me.lblDownFolder.Name = "lblDownFolder"
        Me.lblDownFolder.Size = New System.Drawing.Size(64, 16)
        Me.lblDownFolder.TabIndex = 39
        Me.lblDownFolder.Text = "下载目录"
        '
        'lblDownTask
        '
        Me.lblDownTask.BackColor = System.Drawing.Color.Transparent
        Me.lblDownTask.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.lblDownTask.ForeColor = System.Drawing.Color.Black
        Me.lblDownTask.Location = New System.Drawing.Point(78, 85)
        Me.lblDownTask.Name = "lblDownTask"
        Me.lblDownTask.Size = New System.Drawing.Size(129, 16)
        Me.lblDownTask.TabIndex = 39
        Me.lblDownTask.Text = ""
        '
        'btnOpenDownFolder
        '
        Me.btnOpenDownFolder.BackColor = System.Drawing.Color.Transparent
        Me.btnOpenDownFolder.BindingForm = Nothing
        Me.btnOpenDownFolder.Font = New System.Drawing.Font("Microsoft YaHei", 9.5!)
        Me.btnOpenDownFolder.Location = New System.Drawing.Point(403, 152)
        Me.btnOpenDownFolder.Name = "btnOpenDownFolder"
        Me.btnOpenDownFolder.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnOpenDownFolder.Selectable = True
        Me.btnOpenDownFolder.Size = New System.Drawing.Size(55, 28)
        Me.btnOpenDownFolder.TabIndex = 4
        Me.btnOpenDownFolder.tbAdriftIconWhenHover = False
        Me.btnOpenDownFolder.tbAutoSize = False
        Me.btnOpenDownFolder.tbAutoSizeEx = False
        Me.btnOpenDownFolder.tbBackgroundImage = My.Resources.Resources.button_default
        Me.btnOpenDownFolder.tbBackgroundImageState = Welmero.Components.ImageState.FourState
        Me.btnOpenDownFolder.tbBadgeNumber = 0
        Me.btnOpenDownFolder.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnOpenDownFolder.tbIconHoldPlace = True
        Me.btnOpenDownFolder.tbIconImage = Nothing
        Me.btnOpenDownFolder.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOpenDownFolder.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnOpenDownFolder.tbIconMore = False
        Me.btnOpenDownFolder.tbIconMouseDown = Nothing
        Me.btnOpenDownFolder.tbIconMouseHover = Nothing
        Me.btnOpenDownFolder.tbIconMouseLeave = Nothing
        Me.btnOpenDownFolder.tbIconPlaceText = 5
        Me.btnOpenDownFolder.tbImageMouseDown = Nothing
        Me.btnOpenDownFolder.tbImageMouseHover = Nothing
        Me.btnOpenDownFolder.tbImageMouseLeave = Nothing
        Me.btnOpenDownFolder.tbShadow = False
        Me.btnOpenDownFolder.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.btnOpenDownFolder.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.btnOpenDownFolder.tbShowToolTipOnButton = False
        Me.btnOpenDownFolder.tbSplit = "打 开"
        Me.btnOpenDownFolder.tbText = "打 开"
        Me.btnOpenDownFolder.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOpenDownFolder.tbTextColor = System.Drawing.Color.Black
        Me.btnOpenDownFolder.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnOpenDownFolder.tbTextColorDown = System.Drawing.Color.Black
        Me.btnOpenDownFolder.tbTextColorHover = System.Drawing.Color.Black
        Me.btnOpenDownFolder.tbTextEnable = False
        Me.btnOpenDownFolder.tbTextMouseDownPlace = 0
        Me.btnOpenDownFolder.tbToolTip = ""
        Me.btnOpenDownFolder.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btnOpenDownFolder.tbToolTipFont = New System.Drawing.Font("宋体", 9.0!)
        Me.btnOpenDownFolder.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOpenDownFolder.Visible = False
        '
        'cmbLang
        '
        Me.cmbLang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLang.FormattingEnabled = True
        Me.cmbLang.Items.AddRange(New Object() {"", "", ""})
        Me.cmbLang.Location = New System.Drawing.Point(260, 334)
        Me.cmbLang.Name = "cmbLang"
        Me.cmbLang.Size = New System.Drawing.Size(121, 20)
        Me.cmbLang.TabIndex = 46
        Me.cmbLang.Visible = False
        '
        'btnSelectDownFolder
        '
        Me.btnSelectDownFolder.BackColor = System.Drawing.Color.Transparent
        Me.btnSelectDownFolder.BindingForm = Nothing
        Me.btnSelectDownFolder.Font = New System.Drawing.Font("Microsoft YaHei", 9.0!)
        Me.btnSelectDownFolder.Location = New System.Drawing.Point(409, 115)
        Me.btnSelectDownFolder.Name = "btnSelectDownFolder"
        Me.btnSelectDownFolder.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnSelectDownFolder.Selectable = True
        Me.btnSelectDownFolder.Size = New System.Drawing.Size(55, 25)
        Me.btnSelectDownFolder.TabIndex = 3
        Me.btnSelectDownFolder.tbAdriftIconWhenHover = False
        Me.btnSelectDownFolder.tbAutoSize = False
        Me.btnSelectDownFolder.tbAutoSizeEx = False
        Me.btnSelectDownFolder.tbBackgroundImage = My.Resources.Resources.button_default
        Me.btnSelectDownFolder.tbBackgroundImageState = Welmero.Components.ImageState.FourState
        Me.btnSelectDownFolder.tbBadgeNumber = 0
        Me.btnSelectDownFolder.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnSelectDownFolder.tbIconHoldPlace = True
        Me.btnSelectDownFolder.tbIconImage = Nothing
        Me.btnSelectDownFolder.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSelectDownFolder.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnSelectDownFolder.tbIconMore = False
        Me.btnSelectDownFolder.tbIconMouseDown = Nothing
        Me.btnSelectDownFolder.tbIconMouseHover = Nothing
        Me.btnSelectDownFolder.tbIconMouseLeave = Nothing
        Me.btnSelectDownFolder.tbIconPlaceText = 5
        Me.btnSelectDownFolder.tbImageMouseDown = Nothing
        Me.btnSelectDownFolder.tbImageMouseHover = Nothing
        Me.btnSelectDownFolder.tbImageMouseLeave = Nothing
        Me.btnSelectDownFolder.tbShadow = False
        Me.btnSelectDownFolder.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.btnSelectDownFolder.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.btnSelectDownFolder.tbShowToolTipOnButton = False
        Me.btnSelectDownFolder.tbSplit = "更  改"
        Me.btnSelectDownFolder.tbText = "更  改"
        Me.btnSelectDownFolder.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSelectDownFolder.tbTextColor = System.Drawing.Color.Black
        Me.btnSelectDownFolder.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnSelectDownFolder.tbTextColorDown = System.Drawing.Color.Black
        Me.btnSelectDownFolder.tbTextColorHover = System.Drawing.Color.Black
        Me.btnSelectDownFolder.tbTextEnable = False
        Me.btnSelectDownFolder.tbTextMouseDownPlace = 0
        Me.btnSelectDownFolder.tbToolTip = ""
        Me.btnSelectDownFolder.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btnSelectDownFolder.tbToolTipFont = New System.Drawing.Font("宋体", 9.0!)
        Me.btnSelectDownFolder.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTaskMum
        '
        Me.txtTaskMum.BackColor = System.Drawing.Color.White
        Me.txtTaskMum.BorderColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.txtTaskMum.BorderColorFocus = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtTaskMum.BorderColorFocusIn = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txtTaskMum.BorderStyle = Welmero.Components.tbBorderStyle.InsideFill
        Me.txtTaskMum.ForeColor = System.Drawing.Color.Black
        Me.txtTaskMum.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtTaskMum.Location = New System.Drawing.Point(213, 81)
        Me.txtTaskMum.MaxLength = 32767
        Me.txtTaskMum.Name = "txtTaskMum"
        Me.txtTaskMum.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtTaskMum.Size = New System.Drawing.Size(35, 24)
        Me.txtTaskMum.TabIndex = 1
        Me.txtTaskMum.Tag = Nothing
        Me.txtTaskMum.tbAutoTab = Welmero.Components.tbTextBox.AutoTabType.ALL
        Me.txtTaskMum.tbMaxLength = 256
        Me.txtTaskMum.tbReadOnly = Welmero.Components.tbTextBox.ReadOnlyType.Enable
        Me.txtTaskMum.tbSelMark = True
        Me.txtTaskMum.tbTextBind = ""
        Me.txtTaskMum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTaskMum.TextFormat = Welmero.Components.tbTextFormat.TypeNumber
        Me.txtTaskMum.TextTip = ""
        '
        'lblTaskNum
        '
        Me.lblTaskNum.BackColor = System.Drawing.Color.Transparent
        Me.lblTaskNum.Font = New System.Drawing.Font("Microsoft YaHei", 9.5!)
        Me.lblTaskNum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.lblTaskNum.Location = New System.Drawing.Point(254, 85)
        Me.lblTaskNum.Name = "lblTaskNum"
        Me.lblTaskNum.Size = New System.Drawing.Size(66, 16)
        Me.lblTaskNum.TabIndex = 40
        Me.lblTaskNum.Text = "同时任务数"
        '
        'picSplitLeft
        '
        Me.picSplitLeft.BackColor = System.Drawing.Color.Transparent
        Me.picSplitLeft.Image = My.Resources.Resources.split
        Me.picSplitLeft.Location = New System.Drawing.Point(57, 7)
        Me.picSplitLeft.Name = "picSplitLeft"
        Me.picSplitLeft.Size = New System.Drawing.Size(2, 22)
        Me.picSplitLeft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picSplitLeft.TabIndex = 56
        Me.picSplitLeft.TabStop = False
        '
        'SetForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1005, 766)
        Me.Controls.Add(Me.picSplitLeft)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.rbtnWebsite)
        Me.Controls.Add(Me.rbtnAccount)
        Me.Controls.Add(Me.rbtnBasic)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btn_close)
        Me.MinimumSize = New System.Drawing.Size(7, 39)
        Me.Name = "SetForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.tbGuiBackground = My.Resources.Resources.form_other_bg
        Me.tbSplit = ""
        Me.Text = ""
        Me.pnlMain.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlAccount.ResumeLayout(False)
        Me.pnlAccount.PerformLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWebsite.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBasic.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSplitLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
