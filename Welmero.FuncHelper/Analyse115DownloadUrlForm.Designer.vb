<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Analyse115DownloadUrlForm
    Inherits Welmero.Components.tbBaseGuiForm

    'Windows 窗体设计器所必需的
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents pnlMain As Welmero.Components.tbPanel
    Friend WithEvents btn_close As Welmero.Components.tbButton
    Friend WithEvents btnCancel As Welmero.Components.tbButton
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents pnlWebSite As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnGoToUrl As Welmero.Components.tbButton
    Friend WithEvents picSearching As System.Windows.Forms.PictureBox
    Friend WithEvents bgwLoadUrl As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlLogin As System.Windows.Forms.Panel
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtAccount As System.Windows.Forms.TextBox
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents lblAccount As System.Windows.Forms.Label
    Friend WithEvents lblPwd As System.Windows.Forms.Label
    Friend WithEvents lklRegister As System.Windows.Forms.LinkLabel
    Friend WithEvents chkAutoRemind As System.Windows.Forms.CheckBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents llblGo115 As System.Windows.Forms.LinkLabel
    Friend WithEvents wbNavigate As Welmero.Components.tbWebBrowser
    Friend WithEvents pnlCode As Welmero.Components.tbPanel
    Friend WithEvents lblCheckCode As System.Windows.Forms.Label
    Friend WithEvents lblInfoCheckCode As System.Windows.Forms.Label
    Friend WithEvents picCheckCode As System.Windows.Forms.PictureBox
    Friend WithEvents lblVerifyTitle As System.Windows.Forms.Label
    Friend WithEvents txtInput As Welmero.Components.tbTextBox
    Friend WithEvents pnlBg As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 测试ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwAnalyseContent As System.ComponentModel.BackgroundWorker
    Friend WithEvents wbDbank As System.Windows.Forms.WebBrowser

#Region "成员变量"

    Private _analyseUrl As String

    Private _isAnalysing As Boolean

    Private _stopRequested As Boolean

    Private _isCancelled As Boolean

    Private _downloadItem As Welmero.CoreFoundation.MultiThreadDownloadItem

    Private _pageHtml As String

    Private currentView As View

    Private _completeHandler As CompleteAsyncAnalyseUrlHandler

    Private _sourceUrl As String

    Private _checkCode As String

    Private _hasCompleteHandler As Boolean

    Private _isRemindEnabled As Boolean

    Private _urlLastDownload As String

    Private _pageAnalysed As Boolean

    Private _dbankPageLoaded As Boolean

    Private _completeNotified As Boolean

    Private _netDiskSource As Welmero.CoreFoundation.NetDiskSource

    Private _analyseResults As Dictionary(Of String, String)

    Private _uploadStatus As Welmero.CoreFoundation.HtmlHelper.UploadSoftStatus

    Private _verifySign As String

    Private _codeEntered As Boolean

    Private _redirectedToSource As Boolean

    Private _dragStartPoint As Point

    Private _dbankUrl As String

#End Region

    'Form 重写 Dispose，以清理组件列表。
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
