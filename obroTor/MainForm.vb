' Declares the state of the main window: WithEvents controls, device and package-reader
' references, four worker threads, download, upload, export and file-sharing queues, update-check
' details and per-page flags. It also declares a native sound call. Dispose is the only member
' with logic: when disposing is True it first releases the components container, and then it
' always passes disposal on to the tbBaseGuiForm base.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Welmero.Components
Imports tbLite
Imports tbLite.CommonMethod
Imports Welmero.Components.Win32.StringHelper
Imports Welmero.Utilities
Imports obroTor.usercontrol_lite

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    ''' <summary>
    ''' Holds the designer-created components. It may be Nothing, which is why Dispose checks it
    ''' before calling Dispose on it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these fields, and assigning a new
    ''' control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents lblClearDownloaded As System.Windows.Forms.Label
    Friend WithEvents btnInstall As Welmero.Components.tbButton
    Friend WithEvents picUsb As System.Windows.Forms.PictureBox
    Friend WithEvents picConnect As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItemShowMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlJailbreak As System.Windows.Forms.Panel
    Friend WithEvents wbsJailbreak As System.Windows.Forms.WebBrowser
    Friend WithEvents rbtnJailbreak As Welmero.Components.tbRadioButton

    Private _ratio As Double
    Private _state As WpV2RLWBmQBO3JDpnF
    Public _PackageReader As ApplePackageReader

    Private _thread1 As System.Threading.Thread
    Private _thread2 As Threading.Thread
    Private _thread3 As Threading.Thread
    Private _thread4 As Threading.Thread

    Public _deviceManager As Welmero.Device.MobileDeviceManager
    Private _device As Welmero.Device.iPhoneDevice
    Private _dgvSoft As tbDataGridViewEX
    Private _softLoaded As Boolean
    Private _dgvCurrent As tbDataGridViewEX

    ''' <summary>
    ''' Generic.Dictionary throws on Add with a key already present, but assignment through the
    ''' indexer replaces the existing entry.
    ''' </summary>
    Public _dicSoftDgvEX As Generic.Dictionary(Of String, tbDataGridViewEX)
    Private _dicFileSharingPackage As Generic.Dictionary(Of String, Welmero.CoreFoundation.FileSharingPackageInfo)
    Public _IsClose As Boolean
    Public _dicInstallHelper As Generic.Dictionary(Of String, iPhoneInstallHelper)
    Private _intCount As Integer

#Region "声音播放"
    Private myAudio As Microsoft.VisualBasic.Devices.Audio
    Private _thdPlaySound As System.Threading.Thread
    Private _frmDownloadNotify As DownloadNotifyForm
    Private _isNotifyShowing As Boolean
#End Region

#Region "下载管理"
    Private _sizeDownload As Size
    Private _dgvDownload As Welmero.Components.tbDataGridView
    Private _isDownloadLoaded As Boolean
    Public _DownManage As Welmero.CoreFoundation.MultiThreadDownload
#End Region

#Region "FileSharing"

    Private _fileSharingPath As String
    Private _fileSharingName As String
    Private _thdFileSharing As System.Threading.Thread
    ''' <summary>
    ''' Each entry pairs a download item with its file-sharing package, so both leave the queue
    ''' together in first-in, first-out order.
    ''' </summary>
    Private _queueFileSharingDownload As Queue(Of System.Collections.Generic.KeyValuePair(Of Welmero.CoreFoundation.MultiThreadDownloadItem, Welmero.CoreFoundation.FileSharingPackageInfo))
    Private _currentIdentifier As String
    Private _currentName As String
    Private _lastTime As Date
    Private _lstSpeed As List(Of Long)
    Private _queueDownloadItem As Queue(Of Welmero.CoreFoundation.MultiThreadDownloadItem)
    Private _isProcessing As Boolean
    Private _localPath As String
    Private _remotePath As String
    ''' <summary>
    ''' Each queued pair holds two strings that are enqueued and dequeued as one unit.
    ''' </summary>
    Private _queueUpload As Queue(Of System.Collections.Generic.KeyValuePair(Of String, String))
    Private _queueExport As Queue(Of System.Collections.Generic.KeyValuePair(Of String, String))

#End Region

#Region "检查更新"
    Private _frmLiveUpdate As LiveUpdateForm
    Public _CheckUpgrade As Boolean
    Private _upgradeVersion As String
    Private _upgradeUrl As String
    Private _upgradeDescription As String
#End Region

#Region "首页ip"
    Private _homeIndex As Integer
    Private _homeDevice As Welmero.Device.iPhoneDevice
    Private _homeLoaded As Boolean
    Private _dicFileForm As Generic.Dictionary(Of String, frmFile)
    Private _flagSoft As Boolean
    Private _flagDownload As Boolean
    Private _flagFileSharing As Boolean
    Private _flagRecommend As Boolean
    Private _flagJailbreak As Boolean
    Private _menuState As MenuItemState
#End Region

    ''' <summary>
    ''' Shared, so a single object is common to every MainForm instance rather than one per window.
    ''' </summary>
    Private Shared ReadOnly _lockObj As Object
    Private _isInitialized As Boolean
    Private _isShown As Boolean

    ''' <summary>
    ''' PlaySoundA is the ANSI export of winmm, so pszSound is marshalled as an ANSI string. The
    ''' fdwSound bits decide how that string is read and whether playback blocks.
    ''' </summary>
    <DllImport("WINMM.dll", EntryPoint:="PlaySoundA", CallingConvention:=CallingConvention.StdCall)>
    Private Shared Function PlaySound(ByVal pszSound As String, ByVal hmod As IntPtr, ByVal fdwSound As UInteger) As IntPtr
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, because on the finalizer
        ' path they may already have been finalized. The base call below runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
