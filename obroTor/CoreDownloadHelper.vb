Imports System.IO
Imports System.Threading
Imports Welmero.CoreFoundation
Imports Welmero.CoreFoundation.Utility

''' <summary>
''' Keeps one shared helper that applies a pending core package, checks for and downloads updates,
''' and reaches into a dynamically loaded core module by reflection. The constructor is private, so
''' callers get the object through Instance. Construction copies Core.zip over CoreModule.r3.
''' ExistNewVersion unzips a downloaded update.zip, which should yield a fresh Core.zip for the next
''' construction to apply. The remaining members load the module assembly once, cache it in a shared
''' field, and then create its classes, forward property reads and writes, and bind its events, all
''' by name.
''' </summary>
Public Class CoreDownloadHelper
    Implements IDisposable

#Region "私有静态类、对象,无法通过实例化使用的类和对象"

    ''' <summary>
    ''' Lock object for the lazy load of asmWelmeroCore.
    ''' </summary>
    Private Shared SynAsmObject As New Object
    ''' <summary>
    ''' Shared across all callers, so the assembly from the first path loaded is reused even if a
    ''' different path is passed later.
    ''' </summary>
    Private Shared asmWelmeroCore As Reflection.Assembly = Nothing
    Private Shared ThisInstance As CoreDownloadHelper = Nothing
    ''' <summary>
    ''' Lock object for creating ThisInstance.
    ''' </summary>
    Private Shared ReadOnly SynObject As New Object

#End Region

#Region "私有实例字段、属性"
    Private ThreadCoreDownloadUpdate As Thread

    Private mClassCoreDownload As Object = Nothing
    Private CoreModuleFile As String = String.Empty
    Private TarDownloadFile As String = String.Empty  '主程序Package路径
    Private MainDownloadFile As String = String.Empty  '主程序Package路径
    ''' <summary>
    ''' Set on the first ExistNewVersion call, whatever its outcome, so the check runs at most once
    ''' per instance.
    ''' </summary>
    Private HasNewVersion As Boolean = False
    Private disposed As Boolean = False
#End Region

#Region "构造函数"
    Private Sub New()
        ' Core.zip is the package that a successful update unzip must produce.
        MainDownloadFile = Path.Combine(Folder.ObroTorFolder, "Core.zip")
        CoreModuleFile = Path.Combine(Folder.AppFolder, "CoreModule.r3")
        Try
            If File.Exists(MainDownloadFile) Then
                ' Overwrites the live module with the pending package, so an update downloaded
                ' earlier takes effect at this point.
                File.Copy(MainDownloadFile, CoreModuleFile, True)
            End If
            ' Runs even when no package existed; removing the package means it is applied only
            ' once. Any IO error is swallowed.
            System.IO.File.Delete(MainDownloadFile)
        Catch
        End Try

        If File.Exists(CoreModuleFile) = False Then
            Return
        End If

    End Sub
#End Region

#Region "私有方法"
    Private Function GetNewVersionStr(ByVal strUrl As String) As String
        Dim strResult As String = ""
        ' The request URL is the version-check prefix with the current file version appended.
        Dim strContent As String = String.Format("{0}{1}", Common.REQ_GET_VERSION_URL_PREFIX, strUrl)
        Dim strHTML As String = Common.GetContentStringFromUrl(strContent, System.Text.Encoding.UTF8, 20000)

        If strHTML.StartsWith("") Then
            strResult = strHTML.Substring(10)
        End If

        Return strResult
    End Function
#End Region

#Region "公共实例方法"
    Public Function ExistNewVersion() As Boolean
        Dim blnResult As Boolean = False
        ' A repeat call returns False right away, even if the first call found an update.
        If HasNewVersion Then
            Return blnResult
        Else
            HasNewVersion = True
        End If
        Try
            TarDownloadFile = Path.Combine(Folder.ObroTorFolder, "update.zip")

            ' An update.zip left from an earlier run counts as a new version without any network
            ' access.
            If (File.Exists(TarDownloadFile)) Then
                blnResult = True
                Return blnResult
            End If

            If (My.Computer.Network.IsAvailable = False) Then
                Return blnResult
            End If

            ' Throws if CoreModule.r3 is missing; the Catch below logs the error and the method
            ' returns False.
            Dim dnfviClient As FileVersionInfo = FileVersionInfo.GetVersionInfo(CoreModuleFile)
            Dim newVersionStr As String = Me.GetNewVersionStr(dnfviClient.FileVersion)

            ' An empty result means the server offered no newer version.
            If newVersionStr.Length = 0 Then
                Return blnResult
            End If

            Dim strTempFile As String = TarDownloadFile & ".tmp"
            ' Clears a partial download left by an interrupted attempt.
            If File.Exists(strTempFile) Then
                File.Delete(strTempFile)
            End If

            Dim oHttp As New Http
            Folder.CheckFolder(Path.GetDirectoryName(strTempFile))
            ' Downloads into the .tmp file and renames it only on success, so update.zip is never
            ' half written.
            If File.Exists(TarDownloadFile) = False AndAlso oHttp.DownLoadFile(newVersionStr, strTempFile) Then
                File.Move(strTempFile, TarDownloadFile)
                File.Delete(strTempFile)

                ' The result is True only when extraction reports at least one entry and Core.zip
                ' now exists.
                If Utility.unzip(TarDownloadFile, Folder.ObroTorFolder) > 0 AndAlso File.Exists(MainDownloadFile) Then
                    blnResult = True
                End If
                ' The archive is deleted whether or not extraction succeeded.
                File.Delete(TarDownloadFile)
            End If

        Catch oExp As Exception
            Welmero.CoreFoundation.Common.LogException(oExp.ToString())
        End Try

        Return blnResult
    End Function
   
#End Region

#Region "公共静态方法"
    ''' <summary>
    ''' 获取主程序下载帮助类实例
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function Instance() As CoreDownloadHelper
        ' Double-checked locking: the outer test avoids the lock after creation, and the inner
        ' test stops two racing threads from both constructing.
        If ThisInstance Is Nothing Then
            SyncLock SynObject
                If ThisInstance Is Nothing Then
                    ThisInstance = New CoreDownloadHelper
                End If
            End SyncLock
        End If
        Return ThisInstance
    End Function


    Private Function LoadAssmebly(ByVal strTargetAsm As String) As Reflection.Assembly
        If asmWelmeroCore Is Nothing Then
            SyncLock (SynAsmObject)
                If asmWelmeroCore Is Nothing Then
                    asmWelmeroCore = Utility.LoadAssmebly(strTargetAsm)
                End If
            End SyncLock
        End If
        Return asmWelmeroCore
    End Function
#Region "处理115视频地址"
    Public Function Analyse115DownloadUrlForm(ByVal source As NetDiskSource, ByVal item As MultiThreadDownloadItem, ByVal Language As LanguageInterface, ByVal frmOwner As System.Windows.Forms.Form) As Object
        ' Creates the named class from the core module with these constructor arguments, and keeps
        ' the last object created in mClassCoreDownload.
        mClassCoreDownload = Utility.LoadClass(LoadAssmebly(Me.CoreModuleFile), "Welmero.FuncHelper.Analyse115DownloadUrlForm", New Object() {source, item, Language, frmOwner})
        Return mClassCoreDownload
    End Function
    Public Function Analyse115DownloadUrlForm(ByVal source As NetDiskSource, ByVal strDownloadUrl As String, ByVal Language As LanguageInterface, ByVal frmOwner As System.Windows.Forms.Form, Optional ByVal urlLastDownload As String = "") As Object
        ' This overload passes String.Empty as the fifth constructor argument before
        ' urlLastDownload.
        mClassCoreDownload = Utility.LoadClass(LoadAssmebly(Me.CoreModuleFile), "Welmero.FuncHelper.Analyse115DownloadUrlForm", New Object() {source, strDownloadUrl, Language, frmOwner, String.Empty, urlLastDownload})
        Return mClassCoreDownload
    End Function
#End Region

#End Region

#Region "公共实例属性"
    Private RegularObj As Object = Nothing
    Public Function RegularClass() As Object
        If RegularObj Is Nothing Then
            ' Calls the shared GetInstance of the module's class once, then reuses the cached
            ' object.
            RegularObj = tbCallSharedFunctionByName(LoadAssmebly(Me.CoreModuleFile), "Welmero.CoreFoundation.RegularClass", "GetInstance", Nothing)
        End If
        Return RegularObj
    End Function
    Public Property AdvertisementSites As List(Of String)
        Get
            ' Forwards to the module object's property by name; the getters below also go through
            ' RegularClass, so the first access loads the assembly.
            Return tbCallByName(RegularClass(), "AdvertisementSites", Utility.enmCallType.PropertyGet, Nothing)
        End Get
        Set(ByVal value As List(Of String))
            tbCallByName(RegularClass(), "AdvertisementSites", Utility.enmCallType.PropertySet, value)
        End Set
    End Property

    Public Property ShowVideoLocal As Boolean
        Get
            Return tbCallByName(RegularClass(), "ShowVideoLocal", Utility.enmCallType.PropertyGet, Nothing)
        End Get
        Set(ByVal value As Boolean)
            tbCallByName(RegularClass(), "ShowVideoLocal", Utility.enmCallType.PropertySet, value)
        End Set
    End Property

    Public Property IsAccelerate115 As Boolean
        Get
            Return tbCallByName(RegularClass(), "IsAccelerate115", Utility.enmCallType.PropertyGet, Nothing)
        End Get
        Set(ByVal value As Boolean)
            tbCallByName(RegularClass(), "IsAccelerate115", Utility.enmCallType.PropertySet, value)
        End Set
    End Property
#End Region

#Region "事件绑定"
    Public Sub LoadCompleteAsyncAnalyseUrlEvent(ByVal dllObject As Object, ByVal target As Object, ByVal method As String)
        ' Binds the module's LoadCompleteAsyncAnalyseUrl event on dllObject to the method named by
        ' method on target.
        tbCallEvent(LoadAssmebly(Me.CoreModuleFile), "Welmero.FuncHelper.Analyse115DownloadUrlForm", "LoadCompleteAsyncAnalyseUrl", dllObject, target, method)
    End Sub
#End Region

#Region "析构函数,实现 IDisposable 接口"
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The disposed flag makes repeated Dispose calls no-ops.
        If Me.disposed Then Return

        Try
            If Not Me.ThreadCoreDownloadUpdate Is Nothing Then
                ' The thread is aborted only when it has not stopped, and any exception from this
                ' is swallowed.
                If (Me.ThreadCoreDownloadUpdate.ThreadState = Threading.ThreadState.Stopped) Then

                Else
                    Me.ThreadCoreDownloadUpdate.Abort()
                End If
            End If
        Catch
        End Try
        
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
