Imports System.Threading
Imports Welmero.Components
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.menuSyncToDevice = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.rbtnSoft = New Welmero.Components.tbRadioButton()
        Me.rbtnDownload = New Welmero.Components.tbRadioButton()
        Me.btn_minimize = New Welmero.Components.tbButton()
        Me.btn_close = New Welmero.Components.tbButton()
        Me.menuDownload = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItemStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemDeleteTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItemRedownload = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemCopyAddress = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSet = New Welmero.Components.tbButton()
        Me.mNotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.menuNotify = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemShowMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemUpgrade = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLogout = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItemWeibo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemBBS = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItemExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwSendData = New System.ComponentModel.BackgroundWorker()
        Me.tmrSendData = New System.Windows.Forms.Timer(Me.components)
        Me.bgwCheckUpdate = New System.ComponentModel.BackgroundWorker()
        Me.tmrUpgrade = New System.Windows.Forms.Timer(Me.components)
        Me.rbtnRecommend = New Welmero.Components.tbRadioButton()
        Me.btnMenu = New Welmero.Components.tbButton()
        Me.menuSet = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemUpgrade2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItemLite = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemWelmero = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItemWeibo2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemBBS2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemAbout2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwAnalyseAppSite = New System.ComponentModel.BackgroundWorker()
        Me.btntbLiteAbout = New Welmero.Components.tbButton()
        Me.munSearch = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemSoftName = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemAccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemType = New System.Windows.Forms.ToolStripMenuItem()
        Me.rbtnFileSharing = New Welmero.Components.tbRadioButton()
        Me.pnlNewTask = New Welmero.Components.tbPanel()
        Me.btnNewTask = New Welmero.Components.tbButton()
        Me.tbSearchOut = New Welmero.Components.tbSearch()
        Me.pnlRecommend = New System.Windows.Forms.Panel()
        Me.wbsRecommend = New System.Windows.Forms.WebBrowser()
        Me.pnlState = New System.Windows.Forms.Panel()
        Me.lblSoftNum = New System.Windows.Forms.Label()
        Me.btnSelectDeviceDownload = New Welmero.Components.tbButton()
        Me.lblClearDownloaded = New System.Windows.Forms.Label()
        Me.btnInstall = New Welmero.Components.tbButton()
        Me.pnlDownload = New System.Windows.Forms.Panel()
        Me.btnSearchOut = New Welmero.Components.tbButton()
        Me.txtSearchOut = New Welmero.Components.tbTextBox()
        Me.lblSubhead = New System.Windows.Forms.Label()
        Me.lblTiltle = New System.Windows.Forms.Label()
        Me.btnNewTaskCenter = New Welmero.Components.tbButton()
        Me.pnlFileSharing = New System.Windows.Forms.Panel()
        Me.picUsb = New System.Windows.Forms.PictureBox()
        Me.picConnect = New System.Windows.Forms.PictureBox()
        Me.lblFileSharingNoDevice = New Welmero.Components.tbLabel()
        Me.pnlSoft = New System.Windows.Forms.Panel()
        Me.picLoading = New System.Windows.Forms.PictureBox()
        Me.pnlSearch = New Welmero.Components.tbPanel()
        Me.btnSelectDevice = New Welmero.Components.tbButton()
        Me.tbSearch = New Welmero.Components.tbSearch()
        Me.tlpContent = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlJailbreak = New System.Windows.Forms.Panel()
        Me.wbsJailbreak = New System.Windows.Forms.WebBrowser()
        Me.rbtnJailbreak = New Welmero.Components.tbRadioButton()
        Me.menuDownload.SuspendLayout()
        Me.menuNotify.SuspendLayout()
        Me.menuSet.SuspendLayout()
        Me.munSearch.SuspendLayout()
        Me.pnlNewTask.SuspendLayout()
        Me.pnlRecommend.SuspendLayout()
        Me.pnlState.SuspendLayout()
        Me.pnlDownload.SuspendLayout()
        Me.pnlFileSharing.SuspendLayout()
        CType(Me.picUsb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picConnect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSoft.SuspendLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearch.SuspendLayout()
        Me.tlpContent.SuspendLayout()
        Me.pnlJailbreak.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuSyncToDevice
        '
        Me.menuSyncToDevice.Name = ""
        Me.menuSyncToDevice.Size = New System.Drawing.Size(61, 4)
        '
        'rbtnSoft
        '
        Me.rbtnSoft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnSoft.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbtnSoft.BackColor = System.Drawing.Color.Transparent
        Me.rbtnSoft.Font = New System.Drawing.Font("", 9.0!)
        Me.rbtnSoft.ForeColor = System.Drawing.Color.White
        Me.rbtnSoft.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.rbtnSoft.Location = New System.Drawing.Point(1008, 48)
        Me.rbtnSoft.Name = ""
        Me.rbtnSoft.Size = New System.Drawing.Size(75, 26)
        Me.rbtnSoft.TabIndex = 27
        Me.rbtnSoft.tbAdriftIconWhenHover = False
        Me.rbtnSoft.tbAutoSize = False
        Me.rbtnSoft.tbBadgeNumber = 0
        Me.rbtnSoft.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.rbtnSoft.tbIconCheckedImage = Nothing
        Me.rbtnSoft.tbIconCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnSoft.tbIconCheckedMouseDown = Nothing
        Me.rbtnSoft.tbIconCheckedMouseHover = Nothing
        Me.rbtnSoft.tbIconCheckedMouseLeave = Nothing
        Me.rbtnSoft.tbIconHoldPlace = True
        Me.rbtnSoft.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbtnSoft.tbIconPlaceText = 5
        Me.rbtnSoft.tbIconUnCheckedImage = Nothing
        Me.rbtnSoft.tbIconUnCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnSoft.tbIconUnCheckedMouseDown = Nothing
        Me.rbtnSoft.tbIconUnCheckedMouseHover = Nothing
        Me.rbtnSoft.tbIconUnCheckedMouseLeave = Nothing
        Me.rbtnSoft.tbImageBackground = Nothing
        Me.rbtnSoft.tbImageBackgroundState = Welmero.Components.ImageState.OneState
        Me.rbtnSoft.tbImageCheckedMouseDown = Nothing
        Me.rbtnSoft.tbImageCheckedMouseHover = Nothing
        Me.rbtnSoft.tbImageCheckedMouseLeave = My.Resources.tab_current
        Me.rbtnSoft.tbImageUnCheckedMouseDown = My.Resources.tab_hover
        Me.rbtnSoft.tbImageUnCheckedMouseHover = My.Resources.tab_hover
        Me.rbtnSoft.tbImageUnCheckedMouseLeave = Nothing
        Me.rbtnSoft.tbShadow = False
        Me.rbtnSoft.tbShadowColor = System.Drawing.Color.FromArgb(22, 74, 160)
        Me.rbtnSoft.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.rbtnSoft.tbSpace = 5
        Me.rbtnSoft.tbSplit = ""
        Me.rbtnSoft.tbToolTip = ""
        Me.rbtnSoft.Text = ""
        Me.rbtnSoft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbtnSoft.UseVisualStyleBackColor = False
        '
        'rbtnDownload
        '
        Me.rbtnDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnDownload.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbtnDownload.BackColor = System.Drawing.Color.Transparent
        Me.rbtnDownload.Font = New System.Drawing.Font("", 9.0!)
        Me.rbtnDownload.ForeColor = System.Drawing.Color.White
        Me.rbtnDownload.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.rbtnDownload.Location = New System.Drawing.Point(929, 48)
        Me.rbtnDownload.Name = ""
        Me.rbtnDownload.Size = New System.Drawing.Size(75, 26)
        Me.rbtnDownload.TabIndex = 28
        Me.rbtnDownload.tbAdriftIconWhenHover = False
        Me.rbtnDownload.tbAutoSize = False
        Me.rbtnDownload.tbBadgeNumber = 0
        Me.rbtnDownload.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.rbtnDownload.tbIconCheckedImage = Nothing
        Me.rbtnDownload.tbIconCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnDownload.tbIconCheckedMouseDown = Nothing
        Me.rbtnDownload.tbIconCheckedMouseHover = Nothing
        Me.rbtnDownload.tbIconCheckedMouseLeave = Nothing
        Me.rbtnDownload.tbIconHoldPlace = True
        Me.rbtnDownload.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbtnDownload.tbIconPlaceText = 5
        Me.rbtnDownload.tbIconUnCheckedImage = Nothing
        Me.rbtnDownload.tbIconUnCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnDownload.tbIconUnCheckedMouseDown = Nothing
        Me.rbtnDownload.tbIconUnCheckedMouseHover = Nothing
        Me.rbtnDownload.tbIconUnCheckedMouseLeave = Nothing
        Me.rbtnDownload.tbImageBackground = Nothing
        Me.rbtnDownload.tbImageBackgroundState = Welmero.Components.ImageState.OneState
        Me.rbtnDownload.tbImageCheckedMouseDown = Nothing
        Me.rbtnDownload.tbImageCheckedMouseHover = Nothing
        Me.rbtnDownload.tbImageCheckedMouseLeave = My.Resources.tab_current_white
        Me.rbtnDownload.tbImageUnCheckedMouseDown = My.Resources.tab_hover
        Me.rbtnDownload.tbImageUnCheckedMouseHover = My.Resources.tab_hover
        Me.rbtnDownload.tbImageUnCheckedMouseLeave = Nothing
        Me.rbtnDownload.tbShadow = False
        Me.rbtnDownload.tbShadowColor = System.Drawing.Color.FromArgb(22, 74, 160)
        Me.rbtnDownload.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.rbtnDownload.tbSpace = 5
        Me.rbtnDownload.tbSplit = ""
        Me.rbtnDownload.tbToolTip = ""
        Me.rbtnDownload.Text = ""
        Me.rbtnDownload.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbtnDownload.UseVisualStyleBackColor = False
        '
        'btn_minimize
        '
        Me.btn_minimize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_minimize.BackColor = System.Drawing.Color.Transparent
        Me.btn_minimize.BindingForm = Nothing
        Me.btn_minimize.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_minimize.Location = New System.Drawing.Point(1281, 3)
        Me.btn_minimize.Name = ""
        Me.btn_minimize.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_minimize.Selectable = True
        Me.btn_minimize.Size = New System.Drawing.Size(24, 24)
        Me.btn_minimize.TabIndex = 31
        Me.btn_minimize.tbAdriftIconWhenHover = False
        Me.btn_minimize.tbAutoSize = True
        Me.btn_minimize.tbAutoSizeEx = False
        Me.btn_minimize.tbBackgroundImage = My.Resources.btn_min
        Me.btn_minimize.tbBackgroundImageState = Welmero.Components.ImageState.ThreeState
        Me.btn_minimize.tbBadgeNumber = 0
        Me.btn_minimize.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btn_minimize.tbIconHoldPlace = True
        Me.btn_minimize.tbIconImage = Nothing
        Me.btn_minimize.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_minimize.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btn_minimize.tbIconMore = False
        Me.btn_minimize.tbIconMouseDown = Nothing
        Me.btn_minimize.tbIconMouseHover = Nothing
        Me.btn_minimize.tbIconMouseLeave = Nothing
        Me.btn_minimize.tbIconPlaceText = 5
        Me.btn_minimize.tbImageMouseDown = Nothing
        Me.btn_minimize.tbImageMouseHover = Nothing
        Me.btn_minimize.tbImageMouseLeave = Nothing
        Me.btn_minimize.tbShadow = False
        Me.btn_minimize.tbShadowColor = System.Drawing.Color.FromArgb(50, 131, 156)
        Me.btn_minimize.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btn_minimize.tbShowToolTipOnButton = False
        Me.btn_minimize.tbSplit = ""
        Me.btn_minimize.tbText = ""
        Me.btn_minimize.tbTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_minimize.tbTextColor = System.Drawing.Color.Black
        Me.btn_minimize.tbTextColorDisable = System.Drawing.Color.Black
        Me.btn_minimize.tbTextColorDown = System.Drawing.Color.Black
        Me.btn_minimize.tbTextColorHover = System.Drawing.Color.Black
        Me.btn_minimize.tbTextEnable = True
        Me.btn_minimize.tbTextMouseDownPlace = 0
        Me.btn_minimize.tbToolTip = ""
        Me.btn_minimize.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btn_minimize.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btn_minimize.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_close
        '
        Me.btn_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_close.BackColor = System.Drawing.Color.Transparent
        Me.btn_close.BindingForm = Nothing
        Me.btn_close.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_close.Location = New System.Drawing.Point(1302, 3)
        Me.btn_close.Name = ""
        Me.btn_close.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_close.Selectable = True
        Me.btn_close.Size = New System.Drawing.Size(24, 24)
        Me.btn_close.TabIndex = 32
        Me.btn_close.tbAdriftIconWhenHover = False
        Me.btn_close.tbAutoSize = True
        Me.btn_close.tbAutoSizeEx = False
        Me.btn_close.tbBackgroundImage = My.Resources.btn_close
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
        Me.btn_close.tbShadowColor = System.Drawing.Color.FromArgb(50, 131, 156)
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
        Me.btn_close.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btn_close.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btn_close.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'menuDownload
        '
        Me.menuDownload.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemOpen, Me.ToolStripMenuItem2, Me.menuItemStart, Me.menuItemStop, Me.menuItemDeleteTask, Me.ToolStripMenuItem3, Me.menuItemRedownload, Me.menuItemCopyAddress, Me.menuItemSelectAll})
        Me.menuDownload.Name = ""
        Me.menuDownload.Size = New System.Drawing.Size(149, 170)
        '
        'menuItemOpen
        '
        Me.menuItemOpen.Name = ""
        Me.menuItemOpen.Size = New System.Drawing.Size(148, 22)
        Me.menuItemOpen.Text = ""
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = ""
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(145, 6)
        '
        'menuItemStart
        '
        Me.menuItemStart.Name = ""
        Me.menuItemStart.Size = New System.Drawing.Size(148, 22)
        Me.menuItemStart.Text = ""
        '
        'menuItemStop
        '
        Me.menuItemStop.Name = ""
        Me.menuItemStop.Size = New System.Drawing.Size(148, 22)
        Me.menuItemStop.Text = ""
        '
        'menuItemDeleteTask
        '
        Me.menuItemDeleteTask.Name = ""
        Me.menuItemDeleteTask.Size = New System.Drawing.Size(148, 22)
        Me.menuItemDeleteTask.Text = ""
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = ""
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(145, 6)
        '
        'menuItemRedownload
        '
        Me.menuItemRedownload.Name = ""
        Me.menuItemRedownload.Size = New System.Drawing.Size(148, 22)
        Me.menuItemRedownload.Text = ""
        Me.menuItemRedownload.Visible = False
        '
        'menuItemCopyAddress
        '
        Me.menuItemCopyAddress.Name = ""
        Me.menuItemCopyAddress.Size = New System.Drawing.Size(148, 22)
        Me.menuItemCopyAddress.Text = ""
        Me.menuItemCopyAddress.Visible = False
        '
        'menuItemSelectAll
        '
        Me.menuItemSelectAll.Name = ""
        Me.menuItemSelectAll.Size = New System.Drawing.Size(148, 22)
        Me.menuItemSelectAll.Text = ""
        '
        'btnSet
        '
        Me.btnSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSet.BackColor = System.Drawing.Color.Transparent
        Me.btnSet.BindingForm = Nothing
        Me.btnSet.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnSet.Location = New System.Drawing.Point(1222, 3)
        Me.btnSet.Name = ""
        Me.btnSet.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btnSet.Selectable = True
        Me.btnSet.Size = New System.Drawing.Size(24, 24)
        Me.btnSet.TabIndex = 35
        Me.btnSet.tbAdriftIconWhenHover = False
        Me.btnSet.tbAutoSize = True
        Me.btnSet.tbAutoSizeEx = False
        Me.btnSet.tbBackgroundImage = My.Resources.btn_set
        Me.btnSet.tbBackgroundImageState = Welmero.Components.ImageState.ThreeState
        Me.btnSet.tbBadgeNumber = 0
        Me.btnSet.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnSet.tbIconHoldPlace = True
        Me.btnSet.tbIconImage = Nothing
        Me.btnSet.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSet.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnSet.tbIconMore = False
        Me.btnSet.tbIconMouseDown = Nothing
        Me.btnSet.tbIconMouseHover = Nothing
        Me.btnSet.tbIconMouseLeave = Nothing
        Me.btnSet.tbIconPlaceText = 5
        Me.btnSet.tbImageMouseDown = Nothing
        Me.btnSet.tbImageMouseHover = Nothing
        Me.btnSet.tbImageMouseLeave = Nothing
        Me.btnSet.tbShadow = False
        Me.btnSet.tbShadowColor = System.Drawing.Color.FromArgb(50, 131, 156)
        Me.btnSet.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btnSet.tbShowToolTipOnButton = False
        Me.btnSet.tbSplit = ""
        Me.btnSet.tbText = ""
        Me.btnSet.tbTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSet.tbTextColor = System.Drawing.Color.Black
        Me.btnSet.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnSet.tbTextColorDown = System.Drawing.Color.Black
        Me.btnSet.tbTextColorHover = System.Drawing.Color.Black
        Me.btnSet.tbTextEnable = True
        Me.btnSet.tbTextMouseDownPlace = 0
        Me.btnSet.tbToolTip = ""
        Me.btnSet.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btnSet.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btnSet.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mNotifyIcon
        '
        Me.mNotifyIcon.ContextMenuStrip = Me.menuNotify
        Me.mNotifyIcon.Text = ""
        Me.mNotifyIcon.Visible = True
        '
        'menuNotify
        '
        Me.menuNotify.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemShowMain, Me.menuItemSet, Me.menuItemUpgrade, Me.menuLogout, Me.menuItemWeibo, Me.menuItemBBS, Me.menuItemAbout, Me.ToolStripMenuItem1, Me.menuItemExit})
        Me.menuNotify.Name = ""
        Me.menuNotify.Size = New System.Drawing.Size(150, 170)
        '
        'menuItemShowMain
        '
        Me.menuItemShowMain.Name = ""
        Me.menuItemShowMain.Size = New System.Drawing.Size(149, 22)
        Me.menuItemShowMain.Text = ""
        '
        'menuItemSet
        '
        Me.menuItemSet.Name = ""
        Me.menuItemSet.Size = New System.Drawing.Size(149, 22)
        Me.menuItemSet.Text = ""
        '
        'menuItemUpgrade
        '
        Me.menuItemUpgrade.Name = ""
        Me.menuItemUpgrade.Size = New System.Drawing.Size(149, 22)
        Me.menuItemUpgrade.Text = ""
        '
        'menuLogout
        '
        Me.menuLogout.Name = ""
        Me.menuLogout.Size = New System.Drawing.Size(146, 6)
        '
        'menuItemWeibo
        '
        Me.menuItemWeibo.Name = ""
        Me.menuItemWeibo.Size = New System.Drawing.Size(149, 22)
        Me.menuItemWeibo.Text = ""
        '
        'menuItemBBS
        '
        Me.menuItemBBS.Name = ""
        Me.menuItemBBS.Size = New System.Drawing.Size(149, 22)
        Me.menuItemBBS.Text = ""
        '
        'menuItemAbout
        '
        Me.menuItemAbout.Name = ""
        Me.menuItemAbout.Size = New System.Drawing.Size(149, 22)
        Me.menuItemAbout.Text = ""
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = ""
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(146, 6)
        '
        'menuItemExit
        '
        Me.menuItemExit.Name = ""
        Me.menuItemExit.Size = New System.Drawing.Size(149, 22)
        Me.menuItemExit.Text = ""
        '
        'bgwSendData
        '
        Me.bgwSendData.WorkerSupportsCancellation = True
        '
        'tmrSendData
        '
        Me.tmrSendData.Interval = 1000
        '
        'bgwCheckUpdate
        '
        Me.bgwCheckUpdate.WorkerSupportsCancellation = True
        '
        'tmrUpgrade
        '
        Me.tmrUpgrade.Interval = 500
        '
        'rbtnRecommend
        '
        Me.rbtnRecommend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnRecommend.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbtnRecommend.BackColor = System.Drawing.Color.Transparent
        Me.rbtnRecommend.Font = New System.Drawing.Font("", 9.0!)
        Me.rbtnRecommend.ForeColor = System.Drawing.Color.White
        Me.rbtnRecommend.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.rbtnRecommend.Location = New System.Drawing.Point(1245, 48)
        Me.rbtnRecommend.Name = ""
        Me.rbtnRecommend.Size = New System.Drawing.Size(75, 26)
        Me.rbtnRecommend.TabIndex = 38
        Me.rbtnRecommend.tbAdriftIconWhenHover = False
        Me.rbtnRecommend.tbAutoSize = False
        Me.rbtnRecommend.tbBadgeNumber = 0
        Me.rbtnRecommend.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.rbtnRecommend.tbIconCheckedImage = Nothing
        Me.rbtnRecommend.tbIconCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnRecommend.tbIconCheckedMouseDown = Nothing
        Me.rbtnRecommend.tbIconCheckedMouseHover = Nothing
        Me.rbtnRecommend.tbIconCheckedMouseLeave = Nothing
        Me.rbtnRecommend.tbIconHoldPlace = True
        Me.rbtnRecommend.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbtnRecommend.tbIconPlaceText = 5
        Me.rbtnRecommend.tbIconUnCheckedImage = Nothing
        Me.rbtnRecommend.tbIconUnCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnRecommend.tbIconUnCheckedMouseDown = Nothing
        Me.rbtnRecommend.tbIconUnCheckedMouseHover = Nothing
        Me.rbtnRecommend.tbIconUnCheckedMouseLeave = Nothing
        Me.rbtnRecommend.tbImageBackground = Nothing
        Me.rbtnRecommend.tbImageBackgroundState = Welmero.Components.ImageState.OneState
        Me.rbtnRecommend.tbImageCheckedMouseDown = Nothing
        Me.rbtnRecommend.tbImageCheckedMouseHover = Nothing
        Me.rbtnRecommend.tbImageCheckedMouseLeave = My.Resources.tab_current_white
        Me.rbtnRecommend.tbImageUnCheckedMouseDown = My.Resources.tab_hover
        Me.rbtnRecommend.tbImageUnCheckedMouseHover = My.Resources.tab_hover
        Me.rbtnRecommend.tbImageUnCheckedMouseLeave = Nothing
        Me.rbtnRecommend.tbShadow = False
        Me.rbtnRecommend.tbShadowColor = System.Drawing.Color.FromArgb(22, 74, 160)
        Me.rbtnRecommend.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.rbtnRecommend.tbSpace = 5
        Me.rbtnRecommend.tbSplit = ""
        Me.rbtnRecommend.tbToolTip = ""
        Me.rbtnRecommend.Text = ""
        Me.rbtnRecommend.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbtnRecommend.UseVisualStyleBackColor = False
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.Transparent
        Me.btnMenu.BindingForm = Nothing
        Me.btnMenu.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnMenu.Location = New System.Drawing.Point(1249, 3)
        Me.btnMenu.Name = ""
        Me.btnMenu.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btnMenu.Selectable = True
        Me.btnMenu.Size = New System.Drawing.Size(24, 24)
        Me.btnMenu.TabIndex = 40
        Me.btnMenu.tbAdriftIconWhenHover = False
        Me.btnMenu.tbAutoSize = True
        Me.btnMenu.tbAutoSizeEx = False
        Me.btnMenu.tbBackgroundImage = My.Resources.btn_menu
        Me.btnMenu.tbBackgroundImageState = Welmero.Components.ImageState.ThreeState
        Me.btnMenu.tbBadgeNumber = 0
        Me.btnMenu.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnMenu.tbIconHoldPlace = True
        Me.btnMenu.tbIconImage = Nothing
        Me.btnMenu.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnMenu.tbIconMore = False
        Me.btnMenu.tbIconMouseDown = Nothing
        Me.btnMenu.tbIconMouseHover = Nothing
        Me.btnMenu.tbIconMouseLeave = Nothing
        Me.btnMenu.tbIconPlaceText = 5
        Me.btnMenu.tbImageMouseDown = Nothing
        Me.btnMenu.tbImageMouseHover = Nothing
        Me.btnMenu.tbImageMouseLeave = Nothing
        Me.btnMenu.tbShadow = False
        Me.btnMenu.tbShadowColor = System.Drawing.Color.FromArgb(50, 131, 156)
        Me.btnMenu.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btnMenu.tbShowToolTipOnButton = False
        Me.btnMenu.tbSplit = ""
        Me.btnMenu.tbText = ""
        Me.btnMenu.tbTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.tbTextColor = System.Drawing.Color.Black
        Me.btnMenu.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnMenu.tbTextColorDown = System.Drawing.Color.Black
        Me.btnMenu.tbTextColorHover = System.Drawing.Color.Black
        Me.btnMenu.tbTextEnable = True
        Me.btnMenu.tbTextMouseDownPlace = 0
        Me.btnMenu.tbToolTip = ""
        Me.btnMenu.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btnMenu.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btnMenu.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'menuSet
        '
        Me.menuSet.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemUpgrade2, Me.ToolStripSeparator1, Me.menuItemLite, Me.menuItemWelmero, Me.ToolStripMenuItem4, Me.menuItemWeibo2, Me.menuItemBBS2, Me.menuItemAbout2})
        Me.menuSet.Name = ""
        Me.menuSet.Size = New System.Drawing.Size(150, 148)
        '
        'menuItemUpgrade2
        '
        Me.menuItemUpgrade2.Name = ""
        Me.menuItemUpgrade2.Size = New System.Drawing.Size(149, 22)
        Me.menuItemUpgrade2.Text = ""
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = ""
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(146, 6)
        '
        'menuItemLite
        '
        Me.menuItemLite.Name = ""
        Me.menuItemLite.Size = New System.Drawing.Size(149, 22)
        Me.menuItemLite.Text = ""
        '
        'menuItemWelmero
        '
        Me.menuItemWelmero.Name = ""
        Me.menuItemWelmero.Size = New System.Drawing.Size(149, 22)
        Me.menuItemWelmero.Text = ""
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = ""
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(146, 6)
        '
        'menuItemWeibo2
        '
        Me.menuItemWeibo2.Name = ""
        Me.menuItemWeibo2.Size = New System.Drawing.Size(149, 22)
        Me.menuItemWeibo2.Text = ""
        '
        'menuItemBBS2
        '
        Me.menuItemBBS2.Name = ""
        Me.menuItemBBS2.Size = New System.Drawing.Size(149, 22)
        Me.menuItemBBS2.Text = ""
        '
        'menuItemAbout2
        '
        Me.menuItemAbout2.Name = ""
        Me.menuItemAbout2.Size = New System.Drawing.Size(149, 22)
        Me.menuItemAbout2.Text = ""
        '
        'bgwAnalyseAppSite
        '
        Me.bgwAnalyseAppSite.WorkerSupportsCancellation = True
        '
        'btntbLiteAbout
        '
        Me.btntbLiteAbout.BackColor = System.Drawing.Color.Transparent
        Me.btntbLiteAbout.BindingForm = Nothing
        Me.btntbLiteAbout.Font = New System.Drawing.Font("", 13.0!, System.Drawing.FontStyle.Bold)
        Me.btntbLiteAbout.Location = New System.Drawing.Point(13, 11)
        Me.btntbLiteAbout.Name = ""
        Me.btntbLiteAbout.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btntbLiteAbout.Selectable = True
        Me.btntbLiteAbout.Size = New System.Drawing.Size(57, 55)
        Me.btntbLiteAbout.TabIndex = 43
        Me.btntbLiteAbout.tbAdriftIconWhenHover = False
        Me.btntbLiteAbout.tbAutoSize = False
        Me.btntbLiteAbout.tbAutoSizeEx = False
        Me.btntbLiteAbout.tbBackgroundImage = Nothing
        Me.btntbLiteAbout.tbBackgroundImageState = Welmero.Components.ImageState.ThreeState
        Me.btntbLiteAbout.tbBadgeNumber = 0
        Me.btntbLiteAbout.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btntbLiteAbout.tbIconHoldPlace = True
        Me.btntbLiteAbout.tbIconImage = Nothing
        Me.btntbLiteAbout.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btntbLiteAbout.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btntbLiteAbout.tbIconMore = False
        Me.btntbLiteAbout.tbIconMouseDown = Nothing
        Me.btntbLiteAbout.tbIconMouseHover = Nothing
        Me.btntbLiteAbout.tbIconMouseLeave = Nothing
        Me.btntbLiteAbout.tbIconPlaceText = 5
        Me.btntbLiteAbout.tbImageMouseDown = Nothing
        Me.btntbLiteAbout.tbImageMouseHover = My.Resources.logo_hover
        Me.btntbLiteAbout.tbImageMouseLeave = Nothing
        Me.btntbLiteAbout.tbShadow = False
        Me.btntbLiteAbout.tbShadowColor = System.Drawing.Color.FromArgb(22, 74, 160)
        Me.btntbLiteAbout.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.btntbLiteAbout.tbShowToolTipOnButton = False
        Me.btntbLiteAbout.tbSplit = ""
        Me.btntbLiteAbout.tbText = ""
        Me.btntbLiteAbout.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btntbLiteAbout.tbTextColor = System.Drawing.Color.White
        Me.btntbLiteAbout.tbTextColorDisable = System.Drawing.Color.White
        Me.btntbLiteAbout.tbTextColorDown = System.Drawing.Color.White
        Me.btntbLiteAbout.tbTextColorHover = System.Drawing.Color.White
        Me.btntbLiteAbout.tbTextEnable = False
        Me.btntbLiteAbout.tbTextMouseDownPlace = 0
        Me.btntbLiteAbout.tbToolTip = ""
        Me.btntbLiteAbout.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btntbLiteAbout.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btntbLiteAbout.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'munSearch
        '
        Me.munSearch.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemSoftName, Me.menuItemAccount, Me.menuItemType})
        Me.munSearch.Name = ""
        Me.munSearch.Size = New System.Drawing.Size(125, 70)
        '
        'menuItemSoftName
        '
        Me.menuItemSoftName.Checked = True
        Me.menuItemSoftName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menuItemSoftName.Name = ""
        Me.menuItemSoftName.Size = New System.Drawing.Size(124, 22)
        Me.menuItemSoftName.Text = ""
        '
        'menuItemAccount
        '
        Me.menuItemAccount.Name = ""
        Me.menuItemAccount.Size = New System.Drawing.Size(124, 22)
        Me.menuItemAccount.Text = ""
        '
        'menuItemType
        '
        Me.menuItemType.Name = ""
        Me.menuItemType.Size = New System.Drawing.Size(124, 22)
        Me.menuItemType.Text = ""
        '
        'rbtnFileSharing
        '
        Me.rbtnFileSharing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnFileSharing.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbtnFileSharing.BackColor = System.Drawing.Color.Transparent
        Me.rbtnFileSharing.Font = New System.Drawing.Font("", 9.0!)
        Me.rbtnFileSharing.ForeColor = System.Drawing.Color.White
        Me.rbtnFileSharing.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.rbtnFileSharing.Location = New System.Drawing.Point(1087, 48)
        Me.rbtnFileSharing.Name = ""
        Me.rbtnFileSharing.Size = New System.Drawing.Size(75, 26)
        Me.rbtnFileSharing.TabIndex = 44
        Me.rbtnFileSharing.tbAdriftIconWhenHover = False
        Me.rbtnFileSharing.tbAutoSize = False
        Me.rbtnFileSharing.tbBadgeNumber = 0
        Me.rbtnFileSharing.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.rbtnFileSharing.tbIconCheckedImage = Nothing
        Me.rbtnFileSharing.tbIconCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnFileSharing.tbIconCheckedMouseDown = Nothing
        Me.rbtnFileSharing.tbIconCheckedMouseHover = Nothing
        Me.rbtnFileSharing.tbIconCheckedMouseLeave = Nothing
        Me.rbtnFileSharing.tbIconHoldPlace = True
        Me.rbtnFileSharing.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbtnFileSharing.tbIconPlaceText = 5
        Me.rbtnFileSharing.tbIconUnCheckedImage = Nothing
        Me.rbtnFileSharing.tbIconUnCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnFileSharing.tbIconUnCheckedMouseDown = Nothing
        Me.rbtnFileSharing.tbIconUnCheckedMouseHover = Nothing
        Me.rbtnFileSharing.tbIconUnCheckedMouseLeave = Nothing
        Me.rbtnFileSharing.tbImageBackground = Nothing
        Me.rbtnFileSharing.tbImageBackgroundState = Welmero.Components.ImageState.OneState
        Me.rbtnFileSharing.tbImageCheckedMouseDown = Nothing
        Me.rbtnFileSharing.tbImageCheckedMouseHover = Nothing
        Me.rbtnFileSharing.tbImageCheckedMouseLeave = My.Resources.tab_current_white
        Me.rbtnFileSharing.tbImageUnCheckedMouseDown = My.Resources.tab_hover
        Me.rbtnFileSharing.tbImageUnCheckedMouseHover = My.Resources.tab_hover
        Me.rbtnFileSharing.tbImageUnCheckedMouseLeave = Nothing
        Me.rbtnFileSharing.tbShadow = False
        Me.rbtnFileSharing.tbShadowColor = System.Drawing.Color.FromArgb(22, 74, 160)
        Me.rbtnFileSharing.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.rbtnFileSharing.tbSpace = 5
        Me.rbtnFileSharing.tbSplit = ""
        Me.rbtnFileSharing.tbToolTip = ""
        Me.rbtnFileSharing.Text = ""
        Me.rbtnFileSharing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbtnFileSharing.UseVisualStyleBackColor = False
        '
        'pnlNewTask
        '
        Me.pnlNewTask.BackColor = System.Drawing.Color.FromArgb(240, 242, 246)
        Me.pnlNewTask.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlNewTask.Controls.Add(Me.btnNewTask)
        Me.pnlNewTask.Controls.Add(Me.tbSearchOut)
        Me.pnlNewTask.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNewTask.Location = New System.Drawing.Point(0, 0)
        Me.pnlNewTask.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlNewTask.Name = ""
        Me.pnlNewTask.Size = New System.Drawing.Size(350, 40)
        Me.pnlNewTask.SizeMode = Welmero.Components.tbPanel.tbSizeMode.StretchImage
        Me.pnlNewTask.TabIndex = 36
        Me.pnlNewTask.tbBackgroundImage = Nothing
        Me.pnlNewTask.tbShowWatermark = False
        Me.pnlNewTask.tbSplit = ""
        Me.pnlNewTask.tbWatermark = Nothing
        Me.pnlNewTask.tbWatermarkAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.pnlNewTask.tbWatermarkLocation = New System.Drawing.Point(0, 0)
        '
        'btnNewTask
        '
        Me.btnNewTask.BackColor = System.Drawing.Color.Transparent
        Me.btnNewTask.BindingForm = Nothing
        Me.btnNewTask.Font = New System.Drawing.Font("", 9.5!)
        Me.btnNewTask.Location = New System.Drawing.Point(18, 8)
        Me.btnNewTask.Name = ""
        Me.btnNewTask.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnNewTask.Selectable = True
        Me.btnNewTask.Size = New System.Drawing.Size(104, 25)
        Me.btnNewTask.TabIndex = 35
        Me.btnNewTask.tbAdriftIconWhenHover = False
        Me.btnNewTask.tbAutoSize = False
        Me.btnNewTask.tbAutoSizeEx = False
        Me.btnNewTask.tbBackgroundImage = Nothing
        Me.btnNewTask.tbBackgroundImageState = Welmero.Components.ImageState.ThreeState
        Me.btnNewTask.tbBadgeNumber = 0
        Me.btnNewTask.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnNewTask.tbIconHoldPlace = True
        Me.btnNewTask.tbIconImage = My.Resources.button_add
        Me.btnNewTask.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNewTask.tbIconImageState = Welmero.Components.ImageState.ThreeState
        Me.btnNewTask.tbIconMore = False
        Me.btnNewTask.tbIconMouseDown = Nothing
        Me.btnNewTask.tbIconMouseHover = Nothing
        Me.btnNewTask.tbIconMouseLeave = Nothing
        Me.btnNewTask.tbIconPlaceText = 5
        Me.btnNewTask.tbImageMouseDown = Nothing
        Me.btnNewTask.tbImageMouseHover = Nothing
        Me.btnNewTask.tbImageMouseLeave = Nothing
        Me.btnNewTask.tbShadow = False
        Me.btnNewTask.tbShadowColor = System.Drawing.Color.FromArgb(50, 131, 156)
        Me.btnNewTask.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btnNewTask.tbShowToolTipOnButton = False
        Me.btnNewTask.tbSplit = ""
        Me.btnNewTask.tbText = ""
        Me.btnNewTask.tbTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNewTask.tbTextColor = System.Drawing.Color.Black
        Me.btnNewTask.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnNewTask.tbTextColorDown = System.Drawing.Color.Black
        Me.btnNewTask.tbTextColorHover = System.Drawing.Color.Black
        Me.btnNewTask.tbTextEnable = True
        Me.btnNewTask.tbTextMouseDownPlace = 0
        Me.btnNewTask.tbToolTip = ""
        Me.btnNewTask.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btnNewTask.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btnNewTask.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbSearchOut
        '
        Me.tbSearchOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSearchOut.BackColor = System.Drawing.Color.Transparent
        Me.tbSearchOut.Location = New System.Drawing.Point(157, 8)
        Me.tbSearchOut.MaxLength = 32767
        Me.tbSearchOut.MinimumSize = New System.Drawing.Size(180, 25)
        Me.tbSearchOut.Name = ""
        Me.tbSearchOut.Padding = New System.Windows.Forms.Padding(5)
        Me.tbSearchOut.ReadOnly = False
        Me.tbSearchOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbSearchOut.SearchText = ""
        Me.tbSearchOut.SearchTipText = ""
        Me.tbSearchOut.ShowClear = True
        Me.tbSearchOut.ShowMore = False
        Me.tbSearchOut.ShowSearch = True
        Me.tbSearchOut.Size = New System.Drawing.Size(180, 25)
        Me.tbSearchOut.TabIndex = 27
        Me.tbSearchOut.Timer = False
        Me.tbSearchOut.TimerInterval = 0.5R
        '
        'pnlRecommend
        '
        Me.pnlRecommend.Controls.Add(Me.wbsRecommend)
        Me.pnlRecommend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRecommend.Location = New System.Drawing.Point(1150, 0)
        Me.pnlRecommend.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlRecommend.Name = ""
        Me.tlpContent.SetRowSpan(Me.pnlRecommend, 2)
        Me.pnlRecommend.Size = New System.Drawing.Size(179, 523)
        Me.pnlRecommend.TabIndex = 39
        '
        'wbsRecommend
        '
        Me.wbsRecommend.AllowWebBrowserDrop = False
        Me.wbsRecommend.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbsRecommend.IsWebBrowserContextMenuEnabled = False
        Me.wbsRecommend.Location = New System.Drawing.Point(0, 0)
        Me.wbsRecommend.Margin = New System.Windows.Forms.Padding(0)
        Me.wbsRecommend.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbsRecommend.Name = ""
        Me.wbsRecommend.ScriptErrorsSuppressed = True
        Me.wbsRecommend.ScrollBarsEnabled = False
        Me.wbsRecommend.Size = New System.Drawing.Size(179, 523)
        Me.wbsRecommend.TabIndex = 0
        '
        'pnlState
        '
        Me.pnlState.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlState.BackColor = System.Drawing.Color.Transparent
        Me.tlpContent.SetColumnSpan(Me.pnlState, 5)
        Me.pnlState.Controls.Add(Me.lblSoftNum)
        Me.pnlState.Controls.Add(Me.btnSelectDeviceDownload)
        Me.pnlState.Controls.Add(Me.lblClearDownloaded)
        Me.pnlState.Controls.Add(Me.btnInstall)
        Me.pnlState.Location = New System.Drawing.Point(0, 524)
        Me.pnlState.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.pnlState.Name = ""
        Me.pnlState.Size = New System.Drawing.Size(1329, 48)
        Me.pnlState.TabIndex = 33
        '
        'lblSoftNum
        '
        Me.lblSoftNum.Location = New System.Drawing.Point(16, 16)
        Me.lblSoftNum.Name = ""
        Me.lblSoftNum.Size = New System.Drawing.Size(300, 17)
        Me.lblSoftNum.TabIndex = 38
        '
        'btnSelectDeviceDownload
        '
        Me.btnSelectDeviceDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectDeviceDownload.BackColor = System.Drawing.Color.Transparent
        Me.btnSelectDeviceDownload.BindingForm = Nothing
        Me.btnSelectDeviceDownload.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnSelectDeviceDownload.ForeColor = System.Drawing.Color.White
        Me.btnSelectDeviceDownload.Location = New System.Drawing.Point(1053, 10)
        Me.btnSelectDeviceDownload.Name = ""
        Me.btnSelectDeviceDownload.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnSelectDeviceDownload.Selectable = True
        Me.btnSelectDeviceDownload.Size = New System.Drawing.Size(150, 28)
        Me.btnSelectDeviceDownload.TabIndex = 37
        Me.btnSelectDeviceDownload.tbAdriftIconWhenHover = False
        Me.btnSelectDeviceDownload.tbAutoSize = False
        Me.btnSelectDeviceDownload.tbAutoSizeEx = False
        Me.btnSelectDeviceDownload.tbBackgroundImage = My.Resources.button_device
        Me.btnSelectDeviceDownload.tbBackgroundImageState = Welmero.Components.ImageState.FourState
        Me.btnSelectDeviceDownload.tbBadgeNumber = 0
        Me.btnSelectDeviceDownload.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnSelectDeviceDownload.tbIconHoldPlace = True
        Me.btnSelectDeviceDownload.tbIconImage = Nothing
        Me.btnSelectDeviceDownload.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectDeviceDownload.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnSelectDeviceDownload.tbIconMore = True
        Me.btnSelectDeviceDownload.tbIconMouseDown = Nothing
        Me.btnSelectDeviceDownload.tbIconMouseHover = Nothing
        Me.btnSelectDeviceDownload.tbIconMouseLeave = Nothing
        Me.btnSelectDeviceDownload.tbIconPlaceText = 5
        Me.btnSelectDeviceDownload.tbImageMouseDown = Nothing
        Me.btnSelectDeviceDownload.tbImageMouseHover = Nothing
        Me.btnSelectDeviceDownload.tbImageMouseLeave = Nothing
        Me.btnSelectDeviceDownload.tbShadow = False
        Me.btnSelectDeviceDownload.tbShadowColor = System.Drawing.Color.FromArgb(50, 131, 156)
        Me.btnSelectDeviceDownload.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btnSelectDeviceDownload.tbShowToolTipOnButton = False
        Me.btnSelectDeviceDownload.tbSplit = ""
        Me.btnSelectDeviceDownload.tbText = ""
        Me.btnSelectDeviceDownload.tbTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectDeviceDownload.tbTextColor = System.Drawing.Color.Black
        Me.btnSelectDeviceDownload.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnSelectDeviceDownload.tbTextColorDown = System.Drawing.Color.Black
        Me.btnSelectDeviceDownload.tbTextColorHover = System.Drawing.Color.Black
        Me.btnSelectDeviceDownload.tbTextEnable = True
        Me.btnSelectDeviceDownload.tbTextMouseDownPlace = 0
        Me.btnSelectDeviceDownload.tbToolTip = ""
        Me.btnSelectDeviceDownload.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btnSelectDeviceDownload.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btnSelectDeviceDownload.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblClearDownloaded
        '
        Me.lblClearDownloaded.BackColor = System.Drawing.Color.Transparent
        Me.lblClearDownloaded.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClearDownloaded.Font = New System.Drawing.Font("", 9.5!)
        Me.lblClearDownloaded.ForeColor = System.Drawing.Color.FromArgb(22, 138, 210)
        Me.lblClearDownloaded.Location = New System.Drawing.Point(16, 16)
        Me.lblClearDownloaded.Name = ""
        Me.lblClearDownloaded.Size = New System.Drawing.Size(130, 17)
        Me.lblClearDownloaded.TabIndex = 36
        Me.lblClearDownloaded.Text = ""
        '
        'btnInstall
        '
        Me.btnInstall.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInstall.BackColor = System.Drawing.Color.FromArgb(247, 247, 247)
        Me.btnInstall.BindingForm = Nothing
        Me.btnInstall.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnInstall.ForeColor = System.Drawing.Color.White
        Me.btnInstall.Location = New System.Drawing.Point(1214, 10)
        Me.btnInstall.Name = ""
        Me.btnInstall.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnInstall.Selectable = True
        Me.btnInstall.Size = New System.Drawing.Size(90, 28)
        Me.btnInstall.TabIndex = 33
        Me.btnInstall.tbAdriftIconWhenHover = False
        Me.btnInstall.tbAutoSize = False
        Me.btnInstall.tbAutoSizeEx = False
        Me.btnInstall.tbBackgroundImage = My.Resources.button_install
        Me.btnInstall.tbBackgroundImageState = Welmero.Components.ImageState.FourState
        Me.btnInstall.tbBadgeNumber = 0
        Me.btnInstall.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnInstall.tbIconHoldPlace = True
        Me.btnInstall.tbIconImage = Nothing
        Me.btnInstall.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInstall.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnInstall.tbIconMore = False
        Me.btnInstall.tbIconMouseDown = Nothing
        Me.btnInstall.tbIconMouseHover = Nothing
        Me.btnInstall.tbIconMouseLeave = Nothing
        Me.btnInstall.tbIconPlaceText = 5
        Me.btnInstall.tbImageMouseDown = Nothing
        Me.btnInstall.tbImageMouseHover = Nothing
        Me.btnInstall.tbImageMouseLeave = Nothing
        Me.btnInstall.tbShadow = False
        Me.btnInstall.tbShadowColor = System.Drawing.Color.FromArgb(50, 131, 156)
        Me.btnInstall.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btnInstall.tbShowToolTipOnButton = False
        Me.btnInstall.tbSplit = ""
        Me.btnInstall.tbText = ""
        Me.btnInstall.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnInstall.tbTextColor = System.Drawing.Color.White
        Me.btnInstall.tbTextColorDisable = System.Drawing.Color.White
        Me.btnInstall.tbTextColorDown = System.Drawing.Color.White
        Me.btnInstall.tbTextColorHover = System.Drawing.Color.White
        Me.btnInstall.tbTextEnable = True
        Me.btnInstall.tbTextMouseDownPlace = 0
        Me.btnInstall.tbToolTip = ""
        Me.btnInstall.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btnInstall.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btnInstall.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDownload
        '
        Me.pnlDownload.BackColor = System.Drawing.Color.White
        Me.pnlDownload.Controls.Add(Me.btnSearchOut)
        Me.pnlDownload.Controls.Add(Me.txtSearchOut)
        Me.pnlDownload.Controls.Add(Me.lblSubhead)
        Me.pnlDownload.Controls.Add(Me.lblTiltle)
        Me.pnlDownload.Controls.Add(Me.btnNewTaskCenter)
        Me.pnlDownload.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDownload.Location = New System.Drawing.Point(0, 40)
        Me.pnlDownload.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDownload.Name = ""
        Me.pnlDownload.Size = New System.Drawing.Size(350, 483)
        Me.pnlDownload.TabIndex = 7
        '
        'btnSearchOut
        '
        Me.btnSearchOut.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSearchOut.BackColor = System.Drawing.Color.Transparent
        Me.btnSearchOut.BindingForm = Nothing
        Me.btnSearchOut.Font = New System.Drawing.Font("", 9.0!)
        Me.btnSearchOut.Location = New System.Drawing.Point(246, 328)
        Me.btnSearchOut.Name = ""
        Me.btnSearchOut.Padding = New System.Windows.Forms.Padding(13, 2, 5, 2)
        Me.btnSearchOut.Selectable = True
        Me.btnSearchOut.Size = New System.Drawing.Size(77, 27)
        Me.btnSearchOut.TabIndex = 38
        Me.btnSearchOut.tbAdriftIconWhenHover = False
        Me.btnSearchOut.tbAutoSize = False
        Me.btnSearchOut.tbAutoSizeEx = False
        Me.btnSearchOut.tbBackgroundImage = My.Resources.btn_searchout
        Me.btnSearchOut.tbBackgroundImageState = Welmero.Components.ImageState.ThreeState
        Me.btnSearchOut.tbBadgeNumber = 0
        Me.btnSearchOut.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnSearchOut.tbIconHoldPlace = True
        Me.btnSearchOut.tbIconImage = My.Resources.icon_searchout
        Me.btnSearchOut.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearchOut.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnSearchOut.tbIconMore = False
        Me.btnSearchOut.tbIconMouseDown = Nothing
        Me.btnSearchOut.tbIconMouseHover = Nothing
        Me.btnSearchOut.tbIconMouseLeave = Nothing
        Me.btnSearchOut.tbIconPlaceText = 5
        Me.btnSearchOut.tbImageMouseDown = Nothing
        Me.btnSearchOut.tbImageMouseHover = Nothing
        Me.btnSearchOut.tbImageMouseLeave = Nothing
        Me.btnSearchOut.tbShadow = False
        Me.btnSearchOut.tbShadowColor = System.Drawing.Color.FromArgb(22, 74, 160)
        Me.btnSearchOut.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.btnSearchOut.tbShowToolTipOnButton = False
        Me.btnSearchOut.tbSplit = ""
        Me.btnSearchOut.tbText = ""
        Me.btnSearchOut.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSearchOut.tbTextColor = System.Drawing.Color.Black
        Me.btnSearchOut.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnSearchOut.tbTextColorDown = System.Drawing.Color.Black
        Me.btnSearchOut.tbTextColorHover = System.Drawing.Color.Black
        Me.btnSearchOut.tbTextEnable = False
        Me.btnSearchOut.tbTextMouseDownPlace = 0
        Me.btnSearchOut.tbToolTip = ""
        Me.btnSearchOut.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btnSearchOut.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btnSearchOut.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSearchOut
        '
        Me.txtSearchOut.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtSearchOut.BackColor = System.Drawing.Color.White
        Me.txtSearchOut.BorderColor = System.Drawing.Color.FromArgb(189, 189, 189)
        Me.txtSearchOut.BorderColorFocus = System.Drawing.Color.FromArgb(211, 227, 245)
        Me.txtSearchOut.BorderColorFocusIn = System.Drawing.Color.FromArgb(63, 131, 209)
        Me.txtSearchOut.BorderStyle = Welmero.Components.tbBorderStyle.FixedSingle
        Me.txtSearchOut.Font = New System.Drawing.Font("", 10.0!)
        Me.txtSearchOut.ForeColor = System.Drawing.Color.Black
        Me.txtSearchOut.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtSearchOut.Location = New System.Drawing.Point(14, 328)
        Me.txtSearchOut.MaxLength = 32767
        Me.txtSearchOut.Name = ""
        Me.txtSearchOut.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtSearchOut.Size = New System.Drawing.Size(233, 27)
        Me.txtSearchOut.TabIndex = 37
        Me.txtSearchOut.Tag = Nothing
        Me.txtSearchOut.tbAutoTab = Welmero.Components.tbTextBox.AutoTabType.All
        Me.txtSearchOut.tbAutoTabInterval = 2000
        Me.txtSearchOut.tbReadOnly = Welmero.Components.tbTextBox.ReadOnlyType.Normal
        Me.txtSearchOut.tbShowClear = True
        Me.txtSearchOut.tbTextBind = ""
        Me.txtSearchOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSearchOut.TextFormat = Welmero.Components.tbTextFormat.Normal
        Me.txtSearchOut.TextTip = ""
        '
        'lblSubhead
        '
        Me.lblSubhead.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblSubhead.AutoSize = True
        Me.lblSubhead.BackColor = System.Drawing.Color.Transparent
        Me.lblSubhead.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSubhead.Location = New System.Drawing.Point(27, 118)
        Me.lblSubhead.Name = ""
        Me.lblSubhead.Size = New System.Drawing.Size(296, 16)
        Me.lblSubhead.TabIndex = 2
        Me.lblSubhead.Text = ""
        '
        'lblTiltle
        '
        Me.lblTiltle.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTiltle.AutoSize = True
        Me.lblTiltle.BackColor = System.Drawing.Color.Transparent
        Me.lblTiltle.Font = New System.Drawing.Font("", 26.0!)
        Me.lblTiltle.Location = New System.Drawing.Point(-25, 57)
        Me.lblTiltle.Name = ""
        Me.lblTiltle.Size = New System.Drawing.Size(400, 35)
        Me.lblTiltle.TabIndex = 1
        Me.lblTiltle.Text = ""
        '
        'btnNewTaskCenter
        '
        Me.btnNewTaskCenter.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnNewTaskCenter.BackColor = System.Drawing.Color.Transparent
        Me.btnNewTaskCenter.BindingForm = Nothing
        Me.btnNewTaskCenter.Font = New System.Drawing.Font("", 13.0!, System.Drawing.FontStyle.Bold)
        Me.btnNewTaskCenter.Location = New System.Drawing.Point(100, 204)
        Me.btnNewTaskCenter.Name = ""
        Me.btnNewTaskCenter.Padding = New System.Windows.Forms.Padding(20, 2, 5, 2)
        Me.btnNewTaskCenter.Selectable = True
        Me.btnNewTaskCenter.Size = New System.Drawing.Size(150, 45)
        Me.btnNewTaskCenter.TabIndex = 0
        Me.btnNewTaskCenter.tbAdriftIconWhenHover = False
        Me.btnNewTaskCenter.tbAutoSize = False
        Me.btnNewTaskCenter.tbAutoSizeEx = False
        Me.btnNewTaskCenter.tbBackgroundImage = My.Resources.button_addtask
        Me.btnNewTaskCenter.tbBackgroundImageState = Welmero.Components.ImageState.ThreeState
        Me.btnNewTaskCenter.tbBadgeNumber = 0
        Me.btnNewTaskCenter.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnNewTaskCenter.tbIconHoldPlace = True
        Me.btnNewTaskCenter.tbIconImage = My.Resources.button_addtask_icon
        Me.btnNewTaskCenter.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNewTaskCenter.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnNewTaskCenter.tbIconMore = False
        Me.btnNewTaskCenter.tbIconMouseDown = Nothing
        Me.btnNewTaskCenter.tbIconMouseHover = Nothing
        Me.btnNewTaskCenter.tbIconMouseLeave = Nothing
        Me.btnNewTaskCenter.tbIconPlaceText = 5
        Me.btnNewTaskCenter.tbImageMouseDown = Nothing
        Me.btnNewTaskCenter.tbImageMouseHover = Nothing
        Me.btnNewTaskCenter.tbImageMouseLeave = Nothing
        Me.btnNewTaskCenter.tbShadow = False
        Me.btnNewTaskCenter.tbShadowColor = System.Drawing.Color.FromArgb(22, 74, 160)
        Me.btnNewTaskCenter.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.btnNewTaskCenter.tbShowToolTipOnButton = False
        Me.btnNewTaskCenter.tbSplit = ""
        Me.btnNewTaskCenter.tbText = ""
        Me.btnNewTaskCenter.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnNewTaskCenter.tbTextColor = System.Drawing.Color.White
        Me.btnNewTaskCenter.tbTextColorDisable = System.Drawing.Color.White
        Me.btnNewTaskCenter.tbTextColorDown = System.Drawing.Color.White
        Me.btnNewTaskCenter.tbTextColorHover = System.Drawing.Color.White
        Me.btnNewTaskCenter.tbTextEnable = False
        Me.btnNewTaskCenter.tbTextMouseDownPlace = 0
        Me.btnNewTaskCenter.tbToolTip = ""
        Me.btnNewTaskCenter.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btnNewTaskCenter.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btnNewTaskCenter.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlFileSharing
        '
        Me.pnlFileSharing.BackColor = System.Drawing.Color.White
        Me.pnlFileSharing.Controls.Add(Me.picUsb)
        Me.pnlFileSharing.Controls.Add(Me.picConnect)
        Me.pnlFileSharing.Controls.Add(Me.lblFileSharingNoDevice)
        Me.pnlFileSharing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFileSharing.Location = New System.Drawing.Point(700, 0)
        Me.pnlFileSharing.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFileSharing.Name = ""
        Me.tlpContent.SetRowSpan(Me.pnlFileSharing, 2)
        Me.pnlFileSharing.Size = New System.Drawing.Size(300, 523)
        Me.pnlFileSharing.TabIndex = 40
        '
        'picUsb
        '
        Me.picUsb.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picUsb.Image = My.Resources.file_noconnect
        Me.picUsb.Location = New System.Drawing.Point(109, 207)
        Me.picUsb.Name = ""
        Me.picUsb.Size = New System.Drawing.Size(83, 107)
        Me.picUsb.TabIndex = 7
        Me.picUsb.TabStop = False
        '
        'picConnect
        '
        Me.picConnect.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picConnect.Image = My.Resources.file_device
        Me.picConnect.Location = New System.Drawing.Point(72, 148)
        Me.picConnect.Name = ""
        Me.picConnect.Size = New System.Drawing.Size(156, 59)
        Me.picConnect.TabIndex = 6
        Me.picConnect.TabStop = False
        '
        'lblFileSharingNoDevice
        '
        Me.lblFileSharingNoDevice.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblFileSharingNoDevice.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblFileSharingNoDevice.ForeColor = System.Drawing.Color.Black
        Me.lblFileSharingNoDevice.Location = New System.Drawing.Point(-67, 93)
        Me.lblFileSharingNoDevice.Name = ""
        Me.lblFileSharingNoDevice.Size = New System.Drawing.Size(435, 39)
        Me.lblFileSharingNoDevice.TabIndex = 3
        Me.lblFileSharingNoDevice.tbAdriftWhenHover = False
        Me.lblFileSharingNoDevice.tbAutoEllipsis = False
        Me.lblFileSharingNoDevice.tbAutoSize = False
        Me.lblFileSharingNoDevice.tbAutoSizeEx = False
        Me.lblFileSharingNoDevice.tbIconImage = Nothing
        Me.lblFileSharingNoDevice.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFileSharingNoDevice.tbIconPlaceText = 5
        Me.lblFileSharingNoDevice.tbShadow = False
        Me.lblFileSharingNoDevice.tbShadowColor = System.Drawing.Color.FromArgb(22, 74, 160)
        Me.lblFileSharingNoDevice.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.lblFileSharingNoDevice.tbShowScrolling = False
        Me.lblFileSharingNoDevice.Text = ""
        Me.lblFileSharingNoDevice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFileSharingNoDevice.Visible = False
        '
        'pnlSoft
        '
        Me.pnlSoft.BackColor = System.Drawing.Color.White
        Me.pnlSoft.Controls.Add(Me.picLoading)
        Me.pnlSoft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSoft.Location = New System.Drawing.Point(350, 40)
        Me.pnlSoft.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSoft.Name = ""
        Me.pnlSoft.Size = New System.Drawing.Size(350, 483)
        Me.pnlSoft.TabIndex = 6
        '
        'picLoading
        '
        Me.picLoading.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picLoading.Image = My.Resources.loading
        Me.picLoading.Location = New System.Drawing.Point(159, 161)
        Me.picLoading.Name = ""
        Me.picLoading.Size = New System.Drawing.Size(32, 32)
        Me.picLoading.TabIndex = 35
        Me.picLoading.TabStop = False
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.FromArgb(240, 242, 246)
        Me.pnlSearch.Controls.Add(Me.btnSelectDevice)
        Me.pnlSearch.Controls.Add(Me.tbSearch)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSearch.Location = New System.Drawing.Point(350, 0)
        Me.pnlSearch.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSearch.Name = ""
        Me.pnlSearch.Size = New System.Drawing.Size(350, 40)
        Me.pnlSearch.SizeMode = Welmero.Components.tbPanel.tbSizeMode.StretchImage
        Me.pnlSearch.TabIndex = 34
        Me.pnlSearch.tbBackgroundImage = Nothing
        Me.pnlSearch.tbShowWatermark = False
        Me.pnlSearch.tbSplit = ""
        Me.pnlSearch.tbWatermark = Nothing
        Me.pnlSearch.tbWatermarkAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.pnlSearch.tbWatermarkLocation = New System.Drawing.Point(0, 0)
        '
        'btnSelectDevice
        '
        Me.btnSelectDevice.BackColor = System.Drawing.Color.FromArgb(247, 247, 247)
        Me.btnSelectDevice.BindingForm = Nothing
        Me.btnSelectDevice.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnSelectDevice.ForeColor = System.Drawing.Color.White
        Me.btnSelectDevice.Location = New System.Drawing.Point(7, 6)
        Me.btnSelectDevice.Name = ""
        Me.btnSelectDevice.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnSelectDevice.Selectable = True
        Me.btnSelectDevice.Size = New System.Drawing.Size(150, 28)
        Me.btnSelectDevice.TabIndex = 34
        Me.btnSelectDevice.tbAdriftIconWhenHover = False
        Me.btnSelectDevice.tbAutoSize = False
        Me.btnSelectDevice.tbAutoSizeEx = False
        Me.btnSelectDevice.tbBackgroundImage = My.Resources.button_device
        Me.btnSelectDevice.tbBackgroundImageState = Welmero.Components.ImageState.FourState
        Me.btnSelectDevice.tbBadgeNumber = 0
        Me.btnSelectDevice.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnSelectDevice.tbIconHoldPlace = True
        Me.btnSelectDevice.tbIconImage = Nothing
        Me.btnSelectDevice.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectDevice.tbIconImageState = Welmero.Components.ImageState.OneState
        Me.btnSelectDevice.tbIconMore = True
        Me.btnSelectDevice.tbIconMouseDown = Nothing
        Me.btnSelectDevice.tbIconMouseHover = Nothing
        Me.btnSelectDevice.tbIconMouseLeave = Nothing
        Me.btnSelectDevice.tbIconPlaceText = 5
        Me.btnSelectDevice.tbImageMouseDown = Nothing
        Me.btnSelectDevice.tbImageMouseHover = Nothing
        Me.btnSelectDevice.tbImageMouseLeave = Nothing
        Me.btnSelectDevice.tbShadow = False
        Me.btnSelectDevice.tbShadowColor = System.Drawing.Color.FromArgb(50, 131, 156)
        Me.btnSelectDevice.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btnSelectDevice.tbShowToolTipOnButton = False
        Me.btnSelectDevice.tbSplit = ""
        Me.btnSelectDevice.tbText = ""
        Me.btnSelectDevice.tbTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectDevice.tbTextColor = System.Drawing.Color.Black
        Me.btnSelectDevice.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnSelectDevice.tbTextColorDown = System.Drawing.Color.Black
        Me.btnSelectDevice.tbTextColorHover = System.Drawing.Color.Black
        Me.btnSelectDevice.tbTextEnable = True
        Me.btnSelectDevice.tbTextMouseDownPlace = 0
        Me.btnSelectDevice.tbToolTip = ""
        Me.btnSelectDevice.tbToolTipColor = System.Drawing.Color.FromArgb(122, 117, 117)
        Me.btnSelectDevice.tbToolTipFont = New System.Drawing.Font("", 9.0!)
        Me.btnSelectDevice.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbSearch
        '
        Me.tbSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSearch.BackColor = System.Drawing.Color.Transparent
        Me.tbSearch.Location = New System.Drawing.Point(157, 8)
        Me.tbSearch.MaxLength = 32767
        Me.tbSearch.MinimumSize = New System.Drawing.Size(60, 25)
        Me.tbSearch.Name = ""
        Me.tbSearch.Padding = New System.Windows.Forms.Padding(5)
        Me.tbSearch.ReadOnly = False
        Me.tbSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbSearch.SearchText = ""
        Me.tbSearch.SearchTipText = ""
        Me.tbSearch.ShowClear = True
        Me.tbSearch.ShowMore = True
        Me.tbSearch.ShowSearch = True
        Me.tbSearch.Size = New System.Drawing.Size(180, 25)
        Me.tbSearch.TabIndex = 27
        Me.tbSearch.Timer = True
        Me.tbSearch.TimerInterval = 0.5R
        '
        'tlpContent
        '
        Me.tlpContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpContent.BackColor = System.Drawing.Color.Transparent
        Me.tlpContent.ColumnCount = 5
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 350.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 350.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlpContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpContent.Controls.Add(Me.pnlSearch, 1, 0)
        Me.tlpContent.Controls.Add(Me.pnlSoft, 1, 1)
        Me.tlpContent.Controls.Add(Me.pnlFileSharing, 2, 0)
        Me.tlpContent.Controls.Add(Me.pnlDownload, 0, 1)
        Me.tlpContent.Controls.Add(Me.pnlState, 0, 2)
        Me.tlpContent.Controls.Add(Me.pnlNewTask, 0, 0)
        Me.tlpContent.Controls.Add(Me.pnlJailbreak, 3, 0)
        Me.tlpContent.Controls.Add(Me.pnlRecommend, 4, 0)
        Me.tlpContent.Location = New System.Drawing.Point(1, 72)
        Me.tlpContent.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpContent.Name = ""
        Me.tlpContent.RowCount = 3
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.tlpContent.Size = New System.Drawing.Size(1329, 572)
        Me.tlpContent.TabIndex = 45
        '
        'pnlJailbreak
        '
        Me.pnlJailbreak.Controls.Add(Me.wbsJailbreak)
        Me.pnlJailbreak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJailbreak.Location = New System.Drawing.Point(1000, 0)
        Me.pnlJailbreak.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlJailbreak.Name = ""
        Me.tlpContent.SetRowSpan(Me.pnlJailbreak, 2)
        Me.pnlJailbreak.Size = New System.Drawing.Size(150, 523)
        Me.pnlJailbreak.TabIndex = 41
        '
        'wbsJailbreak
        '
        Me.wbsJailbreak.AllowWebBrowserDrop = False
        Me.wbsJailbreak.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbsJailbreak.IsWebBrowserContextMenuEnabled = False
        Me.wbsJailbreak.Location = New System.Drawing.Point(0, 0)
        Me.wbsJailbreak.Margin = New System.Windows.Forms.Padding(0)
        Me.wbsJailbreak.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbsJailbreak.Name = ""
        Me.wbsJailbreak.ScriptErrorsSuppressed = True
        Me.wbsJailbreak.ScrollBarsEnabled = False
        Me.wbsJailbreak.Size = New System.Drawing.Size(150, 523)
        Me.wbsJailbreak.TabIndex = 0
        '
        'rbtnJailbreak
        '
        Me.rbtnJailbreak.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnJailbreak.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbtnJailbreak.BackColor = System.Drawing.Color.Transparent
        Me.rbtnJailbreak.Font = New System.Drawing.Font("", 9.0!)
        Me.rbtnJailbreak.ForeColor = System.Drawing.Color.White
        Me.rbtnJailbreak.ForeColor_Checked = System.Drawing.SystemColors.ControlText
        Me.rbtnJailbreak.Location = New System.Drawing.Point(1166, 48)
        Me.rbtnJailbreak.Name = ""
        Me.rbtnJailbreak.Size = New System.Drawing.Size(75, 26)
        Me.rbtnJailbreak.TabIndex = 46
        Me.rbtnJailbreak.tbAdriftIconWhenHover = False
        Me.rbtnJailbreak.tbAutoSize = False
        Me.rbtnJailbreak.tbBadgeNumber = 0
        Me.rbtnJailbreak.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.rbtnJailbreak.tbIconCheckedImage = Nothing
        Me.rbtnJailbreak.tbIconCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnJailbreak.tbIconCheckedMouseDown = Nothing
        Me.rbtnJailbreak.tbIconCheckedMouseHover = Nothing
        Me.rbtnJailbreak.tbIconCheckedMouseLeave = Nothing
        Me.rbtnJailbreak.tbIconHoldPlace = True
        Me.rbtnJailbreak.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbtnJailbreak.tbIconPlaceText = 5
        Me.rbtnJailbreak.tbIconUnCheckedImage = Nothing
        Me.rbtnJailbreak.tbIconUnCheckedImageState = Welmero.Components.ImageState.OneState
        Me.rbtnJailbreak.tbIconUnCheckedMouseDown = Nothing
        Me.rbtnJailbreak.tbIconUnCheckedMouseHover = Nothing
        Me.rbtnJailbreak.tbIconUnCheckedMouseLeave = Nothing
        Me.rbtnJailbreak.tbImageBackground = Nothing
        Me.rbtnJailbreak.tbImageBackgroundState = Welmero.Components.ImageState.OneState
        Me.rbtnJailbreak.tbImageCheckedMouseDown = Nothing
        Me.rbtnJailbreak.tbImageCheckedMouseHover = Nothing
        Me.rbtnJailbreak.tbImageCheckedMouseLeave = My.Resources.tab_current_white
        Me.rbtnJailbreak.tbImageUnCheckedMouseDown = My.Resources.tab_hover
        Me.rbtnJailbreak.tbImageUnCheckedMouseHover = My.Resources.tab_hover
        Me.rbtnJailbreak.tbImageUnCheckedMouseLeave = Nothing
        Me.rbtnJailbreak.tbShadow = False
        Me.rbtnJailbreak.tbShadowColor = System.Drawing.Color.FromArgb(22, 74, 160)
        Me.rbtnJailbreak.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.rbtnJailbreak.tbSpace = 5
        Me.rbtnJailbreak.tbSplit = ""
        Me.rbtnJailbreak.tbToolTip = ""
        Me.rbtnJailbreak.Text = ""
        Me.rbtnJailbreak.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbtnJailbreak.UseVisualStyleBackColor = False
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1331, 646)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_minimize)
        Me.Controls.Add(Me.btnMenu)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.btntbLiteAbout)
        Me.Controls.Add(Me.tlpContent)
        Me.Controls.Add(Me.rbtnDownload)
        Me.Controls.Add(Me.rbtnSoft)
        Me.Controls.Add(Me.rbtnFileSharing)
        Me.Controls.Add(Me.rbtnRecommend)
        Me.Controls.Add(Me.rbtnJailbreak)
        Me.MinimumSize = New System.Drawing.Size(306, 125)
        Me.Name = ""
        Me.tbGuiWatermark = My.Resources.logo
        Me.tbGuiWatermarkLocation = New System.Drawing.Point(13, 11)
        Me.tbSplit = ""
        Me.Text = ""
        Me.menuDownload.ResumeLayout(False)
        Me.menuNotify.ResumeLayout(False)
        Me.menuSet.ResumeLayout(False)
        Me.munSearch.ResumeLayout(False)
        Me.pnlNewTask.ResumeLayout(False)
        Me.pnlRecommend.ResumeLayout(False)
        Me.pnlState.ResumeLayout(False)
        Me.pnlDownload.ResumeLayout(False)
        Me.pnlDownload.PerformLayout()
        Me.pnlFileSharing.ResumeLayout(False)
        CType(Me.picUsb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picConnect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSoft.ResumeLayout(False)
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearch.ResumeLayout(False)
        Me.tlpContent.ResumeLayout(False)
        Me.pnlJailbreak.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' This is a separator in menuNotify, between menuItemUpgrade and menuItemWeibo, not a menu
    ''' item.
    ''' </summary>
    Friend WithEvents menuLogout As System.Windows.Forms.ToolStripSeparator
#End Region

End Class
