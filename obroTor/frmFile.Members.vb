Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class frmFile
    Inherits frmFileBase

    Public Sub New(ByVal language As LanguageInterface, ByVal device As iPhoneDevice, ByVal frmType As FileFormType, ByVal mainForm As MainForm, ByVal deviceManager As MobileDeviceManager)
        MyBase.New()
        InitializeComponent()
        Me.Language = language
        Me.mDevice = device
        Me.mfrmType = frmType
        Me.mMainForm = mainForm
        Me.mDeviceManager = deviceManager
        Me.mDeviceHelper = mainForm
        ' One folder per device under the program's temp folder (InitDevice fills in the identifier).
        Me.mTempFolder = IO.Path.Combine(Folder.TempFolder, "FileSharing", "{0}")
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Placing the window on the main window's page makes a new handle and a second Load.
        If mListFileSharing Is Nothing Then InitDevice()
    End Sub

    ''' <summary>Makes and lays out the controls frmFile.designer.vb declares.</summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tlpMain = New TableLayoutPanel()
        Me.pnlLeft = New Panel()
        Me.tvwLeft = New tbTreeViewFile()
        Me.imlSmall = New ImageList(Me.components) With {.ImageSize = New Size(16, 16), .ColorDepth = ColorDepth.Depth32Bit}
        Me.imlLarge = New ImageList(Me.components) With {.ImageSize = New Size(48, 48), .ColorDepth = ColorDepth.Depth32Bit}
        Me.imlDocumentSmall = New ImageList(Me.components)
        Me.munOperate = New ContextMenuStrip(Me.components)
        Me.munUpload = New ContextMenuStrip(Me.components)
        Me.menuFileSharing = New ContextMenuStrip(Me.components)
        Me.tsmiCopyPath = New ToolStripMenuItem("复制路径")
        Me.tsmiOpenFolder = New ToolStripMenuItem("打开所在文件夹")
        Me.tssl1 = New ToolStripSeparator()
        Me.tsmiUploadToPhone = New ToolStripMenuItem("上传文件")
        Me.tsmiUploadDirectory = New ToolStripMenuItem("上传文件夹")
        Me.tsmiDownLoadToPC = New ToolStripMenuItem("导出到电脑")
        Me.tssl2 = New ToolStripSeparator()
        Me.tsmiRefresh = New ToolStripMenuItem("刷新")
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.tsmiOpenFile = New ToolStripMenuItem("打开")
        Me.tsmiSnapshot = New ToolStripMenuItem("截图")
        Me.tssl3 = New ToolStripSeparator()
        Me.tsmiAddToMyFavorite = New ToolStripMenuItem("添加到收藏")
        Me.tsmiShareToWeiBo = New ToolStripMenuItem("分享")
        Me.tssl5 = New ToolStripSeparator()
        Me.tsmiNewFolder = New ToolStripMenuItem("新建文件夹")
        Me.tsmiCopyFromPC = New ToolStripMenuItem("粘贴")
        Me.tsmiRename = New ToolStripMenuItem("重命名") With {.ShortcutKeys = Keys.F2}
        Me.tsmiDelete = New ToolStripMenuItem("删除")
        Me.tss6 = New ToolStripSeparator()
        Me.menuUploadFiles = New ToolStripMenuItem("上传文件")
        Me.menuUploadFolder = New ToolStripMenuItem("上传文件夹")
        Me.tsmiCopyPath.ShortcutKeys = Keys.C Or Keys.Control
        Me.tsmiSnapshot.Visible = False
        Me.tsmiShareToWeiBo.Visible = False
        Me.munOperate.Items.AddRange(New ToolStripItem() {Me.tsmiOpenFile, Me.tsmiOpenFolder, Me.tsmiCopyPath, Me.tssl1, Me.tsmiUploadToPhone, Me.tsmiUploadDirectory, Me.tsmiDownLoadToPC, Me.tssl2, Me.tsmiNewFolder, Me.tsmiRename, Me.tsmiDelete, Me.tsmiCopyFromPC, Me.ToolStripSeparator1, Me.tsmiRefresh, Me.tssl3, Me.tsmiAddToMyFavorite, Me.tsmiSnapshot, Me.tsmiShareToWeiBo, Me.tssl5, Me.tss6})
        Me.munUpload.Items.AddRange(New ToolStripItem() {Me.menuUploadFiles, Me.menuUploadFolder})

        Me.pnlControl = New Welmero.Components.tbPanel() With {.Dock = DockStyle.Fill}
        Me.btnFileSharing = New Welmero.Components.tbButton() With {.Text = "设备", .Bounds = New Rectangle(5, 6, 110, 28)}
        Me.btnGoUpControl = New Welmero.Components.tbButton() With {.Text = "向上", .Bounds = New Rectangle(120, 6, 50, 28)}
        Me.btnUpload = New Welmero.Components.tbButton() With {.Text = "上传", .Bounds = New Rectangle(175, 6, 60, 28)}
        Me.btnExport = New Welmero.Components.tbButton() With {.Text = "导出", .Bounds = New Rectangle(240, 6, 60, 28)}
        Me.btnNewFolder = New Welmero.Components.tbButton() With {.Text = "新建文件夹", .Bounds = New Rectangle(305, 6, 80, 28)}
        Me.btnDelete = New Welmero.Components.tbButton() With {.Text = "删除", .Bounds = New Rectangle(390, 6, 60, 28)}
        Me.btnRefresh = New Welmero.Components.tbButton() With {.Text = "刷新", .Bounds = New Rectangle(455, 6, 60, 28)}
        Me.lblTitle = New Label() With {.Bounds = New Rectangle(520, 12, 200, 20), .AutoEllipsis = True}
        Me.mfrmHeadFront = New TextBox() With {.Bounds = New Rectangle(725, 9, 160, 22)}
        Me.pnlControl.Controls.AddRange(New Control() {Me.btnFileSharing, Me.btnGoUpControl, Me.btnUpload, Me.btnExport, Me.btnNewFolder, Me.btnDelete, Me.btnRefresh, Me.lblTitle, Me.mfrmHeadFront})

        Me.tvwLeft.Dock = DockStyle.Fill
        Me.tvwLeft.ImageList = New ImageList(Me.components) With {.ImageSize = New Size(16, 16), .ColorDepth = ColorDepth.Depth32Bit}
        Me.mIconList = Me.tvwLeft.ImageList
        Me.pnlLeft.Dock = DockStyle.Fill
        Me.pnlLeft.Controls.Add(Me.tvwLeft)

        Me.pnl_Container = New Welmero.Components.tbPanel() With {.Dock = DockStyle.Fill}
        Me.pnlFile = New Panel() With {.Dock = DockStyle.Fill, .Visible = False}
        Me.lblFileSharingNotify = New Welmero.Components.tbLabel() With {.Dock = DockStyle.Bottom, .Height = 0}
        Me.pnl_Container.Controls.Add(Me.lblFileSharingNotify)

        Me.pnlShowProgress = New Welmero.Components.tbPanel() With {.Dock = DockStyle.Fill, .Visible = False}
        Me.lblCurrentFile = New Welmero.Components.tbLabel() With {.Bounds = New Rectangle(5, 6, 200, 20)}
        Me.blblFile = New Label() With {.Bounds = New Rectangle(210, 6, 250, 20), .AutoEllipsis = True}
        Me.pbarShowProgress = New tbControlBar() With {.Bounds = New Rectangle(465, 8, 200, 14)}
        Me.btnAbrot = New Welmero.Components.tbButton() With {.Text = "取消", .Bounds = New Rectangle(670, 3, 60, 24)}
        Me.pnlShowProgress.Controls.AddRange(New Control() {Me.lblCurrentFile, Me.blblFile, Me.pbarShowProgress, Me.btnAbrot})

        Me.pnlLoading = New Welmero.Components.tbPanel() With {.Dock = DockStyle.Fill, .Visible = False}
        Me.lblLoading = New Label() With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Text = "正在加载..."}
        Me.pbLoading = New PictureBox() With {.Dock = DockStyle.Top, .Height = 0}
        Me.pnlLoading.Controls.AddRange(New Control() {Me.lblLoading, Me.pbLoading})
        Me.pnl_Container.Controls.Add(Me.pnlLoading)

        Me.pnlNoApp = New Welmero.Components.tbPanel() With {.Dock = DockStyle.Fill, .Visible = False}
        Me.picNoApp = New PictureBox() With {.Dock = DockStyle.Top, .Height = 0}
        Me.lblNoApp = New Welmero.Components.tbLabel() With {.Dock = DockStyle.Top, .Height = 40, .TextAlign = ContentAlignment.MiddleCenter}
        Me.lblNoAppInfo = New Welmero.Components.tbLabel() With {.Dock = DockStyle.Top, .Height = 40, .TextAlign = ContentAlignment.MiddleCenter}
        Me.pnlNoApp.Controls.AddRange(New Control() {Me.lblNoAppInfo, Me.lblNoApp, Me.picNoApp})

        ' Rows: tool bar, content (tree | list), progress; LoadFileSharingExtra and UpdateTranslateStatus size rows 0 and 2.
        Me.tlpMain.Dock = DockStyle.Fill
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.RowCount = 3
        Me.tlpMain.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 200))
        Me.tlpMain.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Me.tlpMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 40))
        Me.tlpMain.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Me.tlpMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 0))
        Me.tlpMain.Controls.Add(Me.pnlControl, 0, 0)
        Me.tlpMain.SetColumnSpan(Me.pnlControl, 2)
        Me.tlpMain.Controls.Add(Me.pnlLeft, 0, 1)
        Me.tlpMain.Controls.Add(Me.pnl_Container, 1, 1)
        Me.tlpMain.Controls.Add(Me.pnlShowProgress, 0, 2)
        Me.tlpMain.SetColumnSpan(Me.pnlShowProgress, 2)
        Me.Controls.Add(Me.pnlFile)
        Me.Controls.Add(Me.tlpMain)
        Me.uploadContextMenu = Me.munUpload
        Me.CopyToPasteStripMenuItem = Me.tsmiCopyFromPC
        AddHandler Me.QueryContinueDrag, AddressOf OnQueryContinueDrag
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ClientSize = New Size(900, 560)
        Me.Text = "文件共享"
    End Sub
End Class
