<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFile
    Inherits frmFileBase

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents tvwLeft As tbTreeViewFile
    Friend WithEvents imlSmall As System.Windows.Forms.ImageList
    Friend WithEvents imlLarge As System.Windows.Forms.ImageList
    Friend WithEvents tsmiCopyPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiOpenFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssl1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiUploadToPhone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiUploadDirectory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDownLoadToPC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssl2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiOpenFile As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tsmiSnapshot As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tssl3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents tsmiAddToMyFavorite As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tsmiShareToWeiBo As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tssl5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiNewFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCopyFromPC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuUploadFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuUploadFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imlDocumentSmall As System.Windows.Forms.ImageList
    Friend WithEvents pnlShowProgress As Welmero.Components.tbPanel
    Friend WithEvents btnAbrot As Welmero.Components.tbButton
    Friend WithEvents lblCurrentFile As Welmero.Components.tbLabel
    Friend WithEvents munOperate As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents munUpload As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tss6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnl_Container As Welmero.Components.tbPanel
    Friend WithEvents lblFileSharingNotify As Welmero.Components.tbLabel
    Friend WithEvents pnlControl As Welmero.Components.tbPanel
    Friend WithEvents btnRefresh As Welmero.Components.tbButton
    Friend WithEvents btnDelete As Welmero.Components.tbButton
    Friend WithEvents btnGoUpControl As Welmero.Components.tbButton
    Friend WithEvents btnNewFolder As Welmero.Components.tbButton
    Friend WithEvents btnExport As Welmero.Components.tbButton
    Friend WithEvents btnUpload As Welmero.Components.tbButton
    Friend WithEvents btnFileSharing As Welmero.Components.tbButton
    Friend WithEvents pbarShowProgress As tbControlBar
    Friend WithEvents pnlLoading As Welmero.Components.tbPanel
    Friend WithEvents lblLoading As System.Windows.Forms.Label
	Friend WithEvents pbLoading As System.Windows.Forms.PictureBox
    Friend WithEvents pnlNoApp As Welmero.Components.tbPanel
    Friend WithEvents lblNoAppInfo As Welmero.Components.tbLabel
    Friend WithEvents lblNoApp As Welmero.Components.tbLabel
    Friend WithEvents picNoApp As System.Windows.Forms.PictureBox
    Friend WithEvents menuFileSharing As System.Windows.Forms.ContextMenuStrip

    Private mApplication As Welmero.Components.IApplication
    Private mDictNodeThread As Dictionary(Of TreeNodeType, System.Threading.Thread)
    Private mDictPathThread As Dictionary(Of String, System.Threading.Thread)
    Private mThreadLoad As System.Threading.Thread
    Private mListViewFile As Welmero.Components.tbListView
    Private mListViewApp As Welmero.Components.tbListView
    Private mViewStyle As System.Windows.Forms.View
    Private mImlFileSmall As System.Windows.Forms.ImageList
    Private mImlFileLarge As System.Windows.Forms.ImageList
    Private mImlAppSmall As System.Windows.Forms.ImageList
    Private mImlAppLarge As System.Windows.Forms.ImageList
    Private mImlIcon As System.Windows.Forms.ImageList
    Private mIsLoading As Boolean
    Private mCurrentPath As String
    Private mRootPath As String
    Private mFileHelper As FileOperationHelper
    Private mSelectedPath As String
    Private mIsJailbreak As Boolean
    Private mCurrentListView As Welmero.Components.tbListView
    Private mIsAbort As Boolean
    Private mIsFileSharing As Boolean
    Private mAppIdentifier As String
    Private mAppName As String
    Private mDictFileSharingApps As Dictionary(Of String, Welmero.CoreFoundation.FileSharingPackageInfo)
    Private mFileSharingViewStyle As System.Windows.Forms.View
    Private mFileSharingPath As String
    Private mIsFileSharingLoaded As Boolean
    Private mDictFileSharingType As Dictionary(Of FileSharingType, String)
    Private mFileSharingType As FileSharingType
    Private mAfcHandle As IntPtr
    Private mTempFolder As String
    Private mDownloadFolder As String
    Private mIsUploading As Boolean
    Private mPathDocuments As String
    Private mPathLibrary As String
    Private mPathTmp As String
    Private mPathMedia As String
    Private mPathApplications As String
    Private mLastUploadPath As String
    Private mLastDownloadPath As String
    Private mMainForm As MainForm
    Private mDeviceManager As Welmero.Device.MobileDeviceManager
    Private mDeviceId As String
End Class
