Partial Class Analyse115DownloadUrlForm
    Inherits Welmero.Components.tbBaseGuiForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Analyse115DownloadUrlForm))
        Me.pnlMain = New Welmero.Components.tbPanel()
        Me.pnlWebSite = New System.Windows.Forms.FlowLayoutPanel()
        Me.picSearching = New System.Windows.Forms.PictureBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btn_close = New Welmero.Components.tbButton()
        Me.btnCancel = New Welmero.Components.tbButton()
        Me.btnGoToUrl = New Welmero.Components.tbButton()
        Me.bgwLoadUrl = New System.ComponentModel.BackgroundWorker()
        Me.pnlLogin = New System.Windows.Forms.Panel()
        Me.chkAutoRemind = New System.Windows.Forms.CheckBox()
        Me.lblError = New System.Windows.Forms.Label()
        Me.lklRegister = New System.Windows.Forms.LinkLabel()
        Me.txtAccount = New System.Windows.Forms.TextBox()
        Me.txtPwd = New System.Windows.Forms.TextBox()
        Me.lblAccount = New System.Windows.Forms.Label()
        Me.lblPwd = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.llblGo115 = New System.Windows.Forms.LinkLabel()
        Me.wbNavigate = New Welmero.Components.tbWebBrowser()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.测试ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlCode = New Welmero.Components.tbPanel()
        Me.lblCheckCode = New System.Windows.Forms.Label()
        Me.txtInput = New Welmero.Components.tbTextBox()
        Me.lblInfoCheckCode = New System.Windows.Forms.Label()
        Me.picCheckCode = New System.Windows.Forms.PictureBox()
        Me.lblVerifyTitle = New System.Windows.Forms.Label()
        Me.pnlBg = New System.Windows.Forms.Panel()
        Me.wbDbank = New System.Windows.Forms.WebBrowser()
        Me.bgwAnalyseContent = New System.ComponentModel.BackgroundWorker()
        Me.pnlMain.SuspendLayout()
        Me.pnlWebSite.SuspendLayout()
        CType(Me.picSearching, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLogin.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.pnlCode.SuspendLayout()
        CType(Me.picCheckCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBg.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.pnlWebSite)
        Me.pnlMain.Controls.Add(Me.lblInfo)
        Me.pnlMain.Location = New System.Drawing.Point(414, 32)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(398, 228)
        Me.pnlMain.SizeMode = Welmero.Components.tbPanel.tbSizeMode.StretchImage
        Me.pnlMain.TabIndex = 1
        Me.pnlMain.tbBackgroundImage = Nothing
        Me.pnlMain.tbShowWatermark = False
        Me.pnlMain.tbSplit = "|"
        Me.pnlMain.tbWatermark = Nothing
        Me.pnlMain.tbWatermarkAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.pnlMain.tbWatermarkLocation = New System.Drawing.Point(0, 0)
        '
        'pnlWebSite
        '
        Me.pnlWebSite.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlWebSite.Controls.Add(Me.picSearching)
        Me.pnlWebSite.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlWebSite.Location = New System.Drawing.Point(107, 96)
        Me.pnlWebSite.Name = "pnlWebSite"
        Me.pnlWebSite.Size = New System.Drawing.Size(184, 97)
        Me.pnlWebSite.TabIndex = 9
        '
        'picSearching
        '
        Me.picSearching.Image = My.Resources.Resources.h_gif_searching
        Me.picSearching.Location = New System.Drawing.Point(3, 3)
        Me.picSearching.Name = "picSearching"
        Me.picSearching.Size = New System.Drawing.Size(181, 50)
        Me.picSearching.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSearching.TabIndex = 10
        Me.picSearching.TabStop = False
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.Font = New System.Drawing.Font("宋体", 9.25!)
        Me.lblInfo.Location = New System.Drawing.Point(57, 31)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(283, 65)
        Me.lblInfo.TabIndex = 7
        Me.lblInfo.Text = "为了使用地址解析，请您登录或注册"
        '
        'btn_close
        '
        Me.btn_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_close.BackColor = System.Drawing.Color.Transparent
        Me.btn_close.BindingForm = Nothing
        Me.btn_close.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_close.Location = New System.Drawing.Point(1268, 1)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_close.Selectable = True
        Me.btn_close.Size = New System.Drawing.Size(24, 24)
        Me.btn_close.TabIndex = 10
        Me.btn_close.TabStop = False
        Me.btn_close.tbAdriftIconWhenHover = False
        Me.btn_close.tbAutoSize = True
        Me.btn_close.tbAutoSizeEx = False
        Me.btn_close.tbBackgroundImage = My.Resources.Resources.h_btn_3_close
        Me.btn_close.tbBackgroundImageState = Welmero.Components.ImageState.ThreeState
        Me.btn_close.tbBadgeNumber = 0
        Me.btn_close.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btn_close.tbIconHoldPlace = True
        Me.btn_close.tbIconImage = Nothing
        Me.btn_close.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.btn_close.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.btn_close.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.btn_close.tbShowToolTipOnButton = False
        Me.btn_close.tbSplit = "0,0,0,0"
        Me.btn_close.tbText = ""
        Me.btn_close.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_close.tbTextColor = System.Drawing.Color.White
        Me.btn_close.tbTextColorDisable = System.Drawing.Color.White
        Me.btn_close.tbTextColorDown = System.Drawing.Color.White
        Me.btn_close.tbTextColorHover = System.Drawing.Color.White
        Me.btn_close.tbTextEnable = False
        Me.btn_close.tbTextMouseDownPlace = 0
        Me.btn_close.tbToolTip = ""
        Me.btn_close.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btn_close.tbToolTipFont = New System.Drawing.Font("微软雅黑", 9.0!)
        Me.btn_close.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.BindingForm = Nothing
        Me.btnCancel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(1208, 507)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnCancel.Selectable = True
        Me.btnCancel.Size = New System.Drawing.Size(68, 25)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.tbAdriftIconWhenHover = False
        Me.btnCancel.tbAutoSize = False
        Me.btnCancel.tbAutoSizeEx = False
        Me.btnCancel.tbBackgroundImage = My.Resources.Resources.h_btn_4_white
        Me.btnCancel.tbBackgroundImageState = Welmero.Components.ImageState.FourState
        Me.btnCancel.tbBadgeNumber = 0
        Me.btnCancel.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnCancel.tbIconHoldPlace = True
        Me.btnCancel.tbIconImage = Nothing
        Me.btnCancel.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnCancel.tbIconMore = False
        Me.btnCancel.tbIconMouseDown = Nothing
        Me.btnCancel.tbIconMouseHover = Nothing
        Me.btnCancel.tbIconMouseLeave = Nothing
        Me.btnCancel.tbIconPlaceText = 5
        Me.btnCancel.tbImageMouseDown = Nothing
        Me.btnCancel.tbImageMouseHover = Nothing
        Me.btnCancel.tbImageMouseLeave = Nothing
        Me.btnCancel.tbShadow = False
        Me.btnCancel.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnCancel.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btnCancel.tbShowToolTipOnButton = False
        Me.btnCancel.tbSplit = "0,0,0,0"
        Me.btnCancel.tbText = "取消"
        Me.btnCancel.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.tbTextColor = System.Drawing.Color.Black
        Me.btnCancel.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnCancel.tbTextColorDown = System.Drawing.Color.Black
        Me.btnCancel.tbTextColorHover = System.Drawing.Color.Black
        Me.btnCancel.tbTextEnable = False
        Me.btnCancel.tbTextMouseDownPlace = 0
        Me.btnCancel.tbToolTip = ""
        Me.btnCancel.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btnCancel.tbToolTipFont = New System.Drawing.Font("微软雅黑", 9.0!)
        Me.btnCancel.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnGoToUrl
        '
        Me.btnGoToUrl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGoToUrl.BackColor = System.Drawing.Color.Transparent
        Me.btnGoToUrl.BindingForm = Nothing
        Me.btnGoToUrl.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnGoToUrl.Location = New System.Drawing.Point(1108, 507)
        Me.btnGoToUrl.Name = "btnGoToUrl"
        Me.btnGoToUrl.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnGoToUrl.Selectable = True
        Me.btnGoToUrl.Size = New System.Drawing.Size(91, 25)
        Me.btnGoToUrl.TabIndex = 0
        Me.btnGoToUrl.tbAdriftIconWhenHover = False
        Me.btnGoToUrl.tbAutoSize = False
        Me.btnGoToUrl.tbAutoSizeEx = False
        Me.btnGoToUrl.tbBackgroundImage = My.Resources.Resources.h_btn_4_blue
        Me.btnGoToUrl.tbBackgroundImageState = Welmero.Components.ImageState.FourState
        Me.btnGoToUrl.tbBadgeNumber = 0
        Me.btnGoToUrl.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnGoToUrl.tbIconHoldPlace = True
        Me.btnGoToUrl.tbIconImage = Nothing
        Me.btnGoToUrl.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnGoToUrl.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnGoToUrl.tbIconMore = False
        Me.btnGoToUrl.tbIconMouseDown = Nothing
        Me.btnGoToUrl.tbIconMouseHover = Nothing
        Me.btnGoToUrl.tbIconMouseLeave = Nothing
        Me.btnGoToUrl.tbIconPlaceText = 5
        Me.btnGoToUrl.tbImageMouseDown = Nothing
        Me.btnGoToUrl.tbImageMouseHover = Nothing
        Me.btnGoToUrl.tbImageMouseLeave = Nothing
        Me.btnGoToUrl.tbShadow = False
        Me.btnGoToUrl.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(21, Byte), Integer))
        Me.btnGoToUrl.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btnGoToUrl.tbShowToolTipOnButton = False
        Me.btnGoToUrl.tbSplit = "0,0,0,0"
        Me.btnGoToUrl.tbText = "Go"
        Me.btnGoToUrl.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnGoToUrl.tbTextColor = System.Drawing.Color.White
        Me.btnGoToUrl.tbTextColorDisable = System.Drawing.Color.White
        Me.btnGoToUrl.tbTextColorDown = System.Drawing.Color.White
        Me.btnGoToUrl.tbTextColorHover = System.Drawing.Color.White
        Me.btnGoToUrl.tbTextEnable = False
        Me.btnGoToUrl.tbTextMouseDownPlace = 0
        Me.btnGoToUrl.tbToolTip = ""
        Me.btnGoToUrl.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btnGoToUrl.tbToolTipFont = New System.Drawing.Font("微软雅黑", 9.0!)
        Me.btnGoToUrl.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bgwLoadUrl
        '
        Me.bgwLoadUrl.WorkerSupportsCancellation = True
        '
        'pnlLogin
        '
        Me.pnlLogin.BackColor = System.Drawing.Color.White
        Me.pnlLogin.Controls.Add(Me.chkAutoRemind)
        Me.pnlLogin.Controls.Add(Me.lblError)
        Me.pnlLogin.Controls.Add(Me.lklRegister)
        Me.pnlLogin.Controls.Add(Me.txtAccount)
        Me.pnlLogin.Controls.Add(Me.txtPwd)
        Me.pnlLogin.Controls.Add(Me.lblAccount)
        Me.pnlLogin.Controls.Add(Me.lblPwd)
        Me.pnlLogin.Controls.Add(Me.lblDescription)
        Me.pnlLogin.Location = New System.Drawing.Point(1, 32)
        Me.pnlLogin.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlLogin.Name = "pnlLogin"
        Me.pnlLogin.Size = New System.Drawing.Size(398, 228)
        Me.pnlLogin.TabIndex = 12
        '
        'chkAutoRemind
        '
        Me.chkAutoRemind.AutoSize = True
        Me.chkAutoRemind.BackColor = System.Drawing.Color.White
        Me.chkAutoRemind.Checked = True
        Me.chkAutoRemind.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoRemind.Location = New System.Drawing.Point(104, 160)
        Me.chkAutoRemind.Name = "chkAutoRemind"
        Me.chkAutoRemind.Size = New System.Drawing.Size(96, 16)
        Me.chkAutoRemind.TabIndex = 13
        Me.chkAutoRemind.Text = "自动提醒"
        Me.chkAutoRemind.UseVisualStyleBackColor = False
        '
        'lblError
        '
        Me.lblError.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(37, 190)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(330, 21)
        Me.lblError.TabIndex = 13
        Me.lblError.Text = "登录失败"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lklRegister
        '
        Me.lklRegister.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lklRegister.Location = New System.Drawing.Point(280, 93)
        Me.lklRegister.Name = "lklRegister"
        Me.lklRegister.Size = New System.Drawing.Size(77, 21)
        Me.lklRegister.TabIndex = 12
        Me.lklRegister.TabStop = True
        Me.lklRegister.Text = "注册账号"
        Me.lklRegister.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAccount
        '
        Me.txtAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAccount.Location = New System.Drawing.Point(102, 93)
        Me.txtAccount.MaxLength = 1000
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(172, 21)
        Me.txtAccount.TabIndex = 0
        '
        'txtPwd
        '
        Me.txtPwd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPwd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPwd.Location = New System.Drawing.Point(102, 125)
        Me.txtPwd.MaxLength = 1000
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(172, 21)
        Me.txtPwd.TabIndex = 1
        '
        'lblAccount
        '
        Me.lblAccount.Location = New System.Drawing.Point(34, 93)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(67, 21)
        Me.lblAccount.TabIndex = 10
        Me.lblAccount.Text = "账　号："
        Me.lblAccount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPwd
        '
        Me.lblPwd.Location = New System.Drawing.Point(34, 125)
        Me.lblPwd.Name = "lblPwd"
        Me.lblPwd.Size = New System.Drawing.Size(67, 21)
        Me.lblPwd.TabIndex = 10
        Me.lblPwd.Text = "密　码："
        Me.lblPwd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.Font = New System.Drawing.Font("微软雅黑", 9.25!)
        Me.lblDescription.Location = New System.Drawing.Point(41, 31)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(315, 65)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "请在下方输入下载地址"
        '
        'llblGo115
        '
        Me.llblGo115.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llblGo115.BackColor = System.Drawing.Color.Transparent
        Me.llblGo115.Location = New System.Drawing.Point(14, 513)
        Me.llblGo115.Name = "llblGo115"
        Me.llblGo115.Size = New System.Drawing.Size(169, 21)
        Me.llblGo115.TabIndex = 13
        Me.llblGo115.TabStop = True
        Me.llblGo115.Text = "访问115网盘"
        Me.llblGo115.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'wbNavigate
        '
        Me.wbNavigate.ContextMenuStrip = Me.ContextMenuStrip1
        Me.wbNavigate.Location = New System.Drawing.Point(12, 272)
        Me.wbNavigate.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbNavigate.Name = "wbNavigate"
        Me.wbNavigate.ScriptErrorsSuppressed = True
        Me.wbNavigate.Size = New System.Drawing.Size(897, 230)
        Me.wbNavigate.TabIndex = 14
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.测试ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(101, 26)
        '
        '测试ToolStripMenuItem
        '
        Me.测试ToolStripMenuItem.Name = "测试ToolStripMenuItem"
        Me.测试ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.测试ToolStripMenuItem.Text = "测试"
        '
        'pnlCode
        '
        Me.pnlCode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlCode.BackColor = System.Drawing.Color.White
        Me.pnlCode.Controls.Add(Me.lblCheckCode)
        Me.pnlCode.Controls.Add(Me.txtInput)
        Me.pnlCode.Controls.Add(Me.lblInfoCheckCode)
        Me.pnlCode.Controls.Add(Me.picCheckCode)
        Me.pnlCode.Controls.Add(Me.lblVerifyTitle)
        Me.pnlCode.Location = New System.Drawing.Point(838, 32)
        Me.pnlCode.Name = "pnlCode"
        Me.pnlCode.Size = New System.Drawing.Size(398, 228)
        Me.pnlCode.SizeMode = Welmero.Components.tbPanel.tbSizeMode.StretchImage
        Me.pnlCode.TabIndex = 15
        Me.pnlCode.tbBackgroundImage = Nothing
        Me.pnlCode.tbShowWatermark = False
        Me.pnlCode.tbSplit = "|"
        Me.pnlCode.tbWatermark = Nothing
        Me.pnlCode.tbWatermarkAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.pnlCode.tbWatermarkLocation = New System.Drawing.Point(0, 0)
        '
        'lblCheckCode
        '
        Me.lblCheckCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCheckCode.Location = New System.Drawing.Point(56, 140)
        Me.lblCheckCode.Name = "lblCheckCode"
        Me.lblCheckCode.Size = New System.Drawing.Size(93, 23)
        Me.lblCheckCode.TabIndex = 3
        Me.lblCheckCode.Text = "验证码："
        Me.lblCheckCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInput
        '
        Me.txtInput.BackColor = System.Drawing.Color.White
        Me.txtInput.BorderColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.txtInput.BorderColorFocus = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtInput.BorderColorFocusIn = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txtInput.BorderStyle = Welmero.Components.tbBorderStyle.FixedSingle
        Me.txtInput.ForeColor = System.Drawing.Color.Black
        Me.txtInput.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtInput.Location = New System.Drawing.Point(155, 140)
        Me.txtInput.Margin = New System.Windows.Forms.Padding(0)
        Me.txtInput.MaxLength = 32767
        Me.txtInput.Name = "txtInput"
        Me.txtInput.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtInput.Size = New System.Drawing.Size(159, 22)
        Me.txtInput.TabIndex = 0
        Me.txtInput.Tag = Nothing
        Me.txtInput.tbAutoTab = Welmero.Components.tbTextBox.AutoTabType.Numeric
        Me.txtInput.tbMaxLength = 256
        Me.txtInput.tbReadOnly = Welmero.Components.tbTextBox.ReadOnlyType.None
        Me.txtInput.tbSelMark = True
        Me.txtInput.tbTextBind = ""
        Me.txtInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtInput.TextFormat = Welmero.Components.tbTextFormat.None
        Me.txtInput.Tip = ""
        '
        'lblInfoCheckCode
        '
        Me.lblInfoCheckCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoCheckCode.Location = New System.Drawing.Point(78, 93)
        Me.lblInfoCheckCode.Name = "lblInfoCheckCode"
        Me.lblInfoCheckCode.Size = New System.Drawing.Size(232, 23)
        Me.lblInfoCheckCode.TabIndex = 1
        Me.lblInfoCheckCode.Text = "请输入验证码"
        Me.lblInfoCheckCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picCheckCode
        '
        Me.picCheckCode.Location = New System.Drawing.Point(159, 85)
        Me.picCheckCode.Name = "picCheckCode"
        Me.picCheckCode.Size = New System.Drawing.Size(80, 25)
        Me.picCheckCode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picCheckCode.TabIndex = 9
        Me.picCheckCode.TabStop = False
        '
        'lblVerifyTitle
        '
        Me.lblVerifyTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVerifyTitle.Font = New System.Drawing.Font("宋体", 9.25!)
        Me.lblVerifyTitle.Location = New System.Drawing.Point(22, 25)
        Me.lblVerifyTitle.Name = "lblVerifyTitle"
        Me.lblVerifyTitle.Size = New System.Drawing.Size(355, 41)
        Me.lblVerifyTitle.TabIndex = 6
        Me.lblVerifyTitle.Text = "请输入图片中的验证码"
        '
        'pnlBg
        '
        Me.pnlBg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBg.BackColor = System.Drawing.Color.White
        Me.pnlBg.Controls.Add(Me.wbDbank)
        Me.pnlBg.Controls.Add(Me.llblGo115)
        Me.pnlBg.Controls.Add(Me.btnGoToUrl)
        Me.pnlBg.Controls.Add(Me.btnCancel)
        Me.pnlBg.Location = New System.Drawing.Point(1, 33)
        Me.pnlBg.Name = "pnlBg"
        Me.pnlBg.Size = New System.Drawing.Size(1290, 544)
        Me.pnlBg.TabIndex = 16
        '
        'wbDbank
        '
        Me.wbDbank.Location = New System.Drawing.Point(970, 256)
        Me.wbDbank.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbDbank.Name = "wbDbank"
        Me.wbDbank.ScriptErrorsSuppressed = True
        Me.wbDbank.Size = New System.Drawing.Size(181, 199)
        Me.wbDbank.TabIndex = 14
        '
        'bgwAnalyseContent
        '
        Me.bgwAnalyseContent.WorkerSupportsCancellation = True
        '
        'Analyse115DownloadUrlForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1292, 578)
        Me.Controls.Add(Me.wbNavigate)
        Me.Controls.Add(Me.pnlCode)
        Me.Controls.Add(Me.pnlLogin)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBg)
        Me.Controls.Add(Me.btn_close)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(7, 39)
        Me.Name = "Analyse115DownloadUrlForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.tbGuiBackground = My.Resources.Resources.h_form_bg_sub
        Me.tbShowTitleMark = True
        Me.tbShowTitleOnForm = True
        Me.tbShowWatermark = True
        Me.tbSplit = "0,0,0,0"
        Me.tbTitleLocation = New System.Drawing.Point(4, 8)
        Me.Text = "115，百度，迅雷地址解析"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlWebSite.ResumeLayout(False)
        CType(Me.picSearching, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLogin.ResumeLayout(False)
        Me.pnlLogin.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.pnlCode.ResumeLayout(False)
        CType(Me.picCheckCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBg.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
