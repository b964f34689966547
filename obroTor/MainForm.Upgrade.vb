Imports System.Threading
Imports Welmero.Device
Imports Microsoft.Win32
Imports System.IO
Imports Welmero.Components
Imports Welmero.User
Imports Welmero.CoreFoundation
Imports System.Security.Cryptography
Imports Welmero.Enum
Imports Welmero.Settings
Imports Welmero.SoftwareManage
Imports Welmero.CoreFoundation.Language
Imports Welmero.ExceptionHandle

Partial Public Class MainForm
    Inherits tbBaseGuiForm

#Region "Fields"

    ''' <summary>
    ''' Defines the type of current user form.
    ''' </summary>
    Private m_enumUserFormType As UserFormType

#End Region

#Region "更新相关"

    Private m_frmupgrader As LiveUpdateForm

    Private m_upgradePackage As String

    ''' <summary>
    ''' 更新文件夹
    ''' </summary>
    ''' <remarks></remarks>
    Private m_iupfolder As String

    Private m_downversion As String

    ''' <summary>
    ''' 检查更新状态图片索引
    ''' </summary>
    ''' <remarks></remarks>
    Private m_index As Integer

    Private ExistNew As Boolean

    ''' <summary>
    ''' Does check upgrade in other thread.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bgwCheckUpdate_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwCheckUpdate.DoWork
        Try
            InitializeDir()

            Dim hints As Boolean = False
            If Not e.Argument Is Nothing AndAlso _
                    CBool(e.Argument) = True Then
                hints = True
            End If

            If Not LiveUpdateHelper.LiveUpdateExist Then

                doNotify(hints, Language.GetString(""))
                _CheckUpgrade = False
                Return
            End If

            'Notify User
            doNotify(hints, Language.GetString(""))

            Try
                If (Directory.Exists(m_iupfolder)) Then
                    Directory.Delete(m_iupfolder, True)
                End If
            Catch ex As Exception
            End Try

            Dim newversion As String = GetUpgradeUrl(My.Application.Info.Version.ToString(), m_downversion)
            If Not String.IsNullOrEmpty(newversion) Then

                Me.Invoke(New MethodInvoker(AddressOf tmrUpgrade.Start))

                Dim http As New Http

                Dim tmpPackage As String = m_upgradePackage & "LU.exe"

                If File.Exists(m_upgradePackage) Then

                    Try
                        Dim fileI As New FileInfo(m_upgradePackage)

                        Dim filelen As Long = fileI.Length

                        Dim fileSize = http.GetDownloadFileSize(newversion)

                        If fileSize = filelen Then
                            GoTo gnotify
                        End If

                    Catch ex As Exception
                    End Try

                End If

                doNotify(hints, Language.GetString(""))

                Try
                    If File.Exists(tmpPackage) Then
                        ' Delete file if it exists
                        File.Delete(tmpPackage)
                    End If

                Catch ex As Exception
                End Try

                If http.DownLoadFile(newversion, tmpPackage) Then
                    ' If file has downloada done, then do move file at this thread.
                    Try

                        If File.Exists(m_upgradePackage) Then
                            File.Delete(m_upgradePackage)
                        End If
                        File.Move(tmpPackage, m_upgradePackage)
                    Catch ex As Exception
                        _CheckUpgrade = False
                        doNotify(hints, Language.GetString(""))

                        Exit Sub
                    End Try
                End If
            Else
                ' Currently Welmero is the latest version.
                If File.Exists(m_upgradePackage) Then
                    File.Delete(m_upgradePackage)
                End If

                ExistNew = CheckMobileClientUpgrade()

                If Not ExistNew Then
                    doNotify(hints, Language.GetString(""))
                End If

            End If
        Catch ex As Exception
        End Try

gnotify:
        _CheckUpgrade = False

    End Sub

    Private Sub bgwCheckUpdate_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwCheckUpdate.RunWorkerCompleted

        If File.Exists(m_upgradePackage) Then
            Dim liveUpdatePath As String = Path.Combine(m_iupfolder, "")
            LiveUpdateHelper.ExtractFiles(m_upgradePackage, m_iupfolder, New String() {""})
            m_frmupgrader = New LiveUpdateForm(Application.ExecutablePath, m_downversion, liveUpdatePath, m_upgradePackage, m_iupfolder, Language)

            If Common.CheckFormExist(m_frmupgrader.GetType) Is Nothing Then
                m_frmupgrader.BringToFront()
                m_frmupgrader.ShowDialog()
            End If

        ElseIf (ExistNew) Then
            Dim result As DialogResult = MessageBox.Show(Language.GetString(""), Language.GetString(""), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If result = Windows.Forms.DialogResult.Yes Then
                _IsClose = True
                Me.Close()

                Dim exePath As String = Folder.AppFolder & ""

                If File.Exists(exePath) Then
                    Dim proc As New Process
                    proc.StartInfo.FileName = exePath
                    proc.Start()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 检查Package Installer是否已注册
    ''' </summary>
    ''' <remarks></remarks>
    Public Function CheckPkgInstallerRegisterExist() As Boolean
        Dim result As Boolean = False

        Try

            Dim rootKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(".deb", False)
            If rootKey Is Nothing Then
                Return result
            End If

            ' 判断值是否合法
            If rootKey.GetValue("") <> "" Then
                rootKey.Close()
                Return result
            End If

            rootKey.Close()
            rootKey = Registry.ClassesRoot.OpenSubKey("", False)
            If rootKey Is Nothing Then
                Return result
            End If

            Dim description As String = CStr(rootKey.GetValue("") & "")

            rootKey.Close()
            rootKey = Registry.ClassesRoot.OpenSubKey("", False)
            If rootKey Is Nothing Then
                Return result
            End If

            Dim value As String = CStr(rootKey.GetValue("") & "")

            If description = "" Then

                ' 判断值是否合法
                Dim index As Integer = value.IndexOf("")
                If index > 0 Then

                    Dim pkgPath As String = CStr(Replace(value.Substring(0, index + 17), "", ""))

                    If (pkgPath.Length > 0) AndAlso File.Exists(pkgPath) Then

                        If FileVersionInfo.GetVersionInfo(pkgPath).ProductName.Contains("Package Installer") Then
                            result = True
                        End If
                    End If

                End If
            End If

            rootKey.Close()
        Catch ex As Exception
        End Try
        Return result
    End Function

#End Region

    Private Sub InitializeDir()

        m_upgradePackage = Path.Combine(Directory.GetCurrentDirectory, "")
        m_iupfolder = Path.Combine(Folder.UpgradeFolder, "")
    End Sub

    Private Function GetUpgradeUrl(ByVal version As String, ByRef newVersion As String) As String

        Dim content As String
        Dim downUrl As String = ""

        ' The version service's address is a setting (WebUrl).
        Dim url As String = WebUrl.CheckUpgrade & ""
        content = Common.GetContentStringFromUrl(url & version, System.Text.Encoding.UTF8, 40000)

        If content.StartsWith("OK") Then
            newVersion = content.Substring(2, 5)
            downUrl = content.Substring(10)
            Return downUrl
        End If

        Return downUrl
    End Function

    ''' <summary>
    ''' Starts LiveUpdate if it exists.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StartLiveUpdate()

        Dim liveUpdate_tmp As String

        liveUpdate_tmp = Path.Combine(My.Application.Info.DirectoryPath, "")

        InitializeDir()

        If Not File.Exists(m_upgradePackage) Then
            Exit Sub
        End If

        Try

            If Directory.Exists(m_iupfolder) Then
                Directory.Delete(m_iupfolder, True)
            End If
        Catch ex As Exception
        End Try

        If File.Exists(liveUpdate_tmp) Then

            Try
                File.Delete(liveUpdate_tmp)
            Catch ex As Exception
            End Try

            Try
                File.Delete(m_upgradePackage)
            Catch ex As Exception
            End Try

        Else

            LiveUpdateHelper.StartLiveUpdateExe(m_upgradePackage, m_iupfolder, CStr(GetParentProcess()), "")

        End If

    End Sub

    ''' <summary>
    ''' 是否显示，上传，下载等消息
    ''' </summary>
    ''' <param name="hints">是否显示提示</param>
    ''' <param name="text"></param>
    ''' <remarks></remarks>
    Private Sub doNotify(ByVal hints As Boolean, ByVal text As String)
        If (hints) Then
            SetMainBalloonTipText(text, 3)
        End If
    End Sub

    Public Sub SetMainBalloonTipText(ByVal strText As String, Optional ByVal timeOut As Int32 = 0)

        Try

            If String.IsNullOrEmpty(strText) Then

                Exit Sub
            End If

            mNotifyIcon.BalloonTipIcon = ToolTipIcon.None
            mNotifyIcon.BalloonTipText = strText
            mNotifyIcon.ShowBalloonTip(If(timeOut > 0, timeOut * 1000, 2000))
        Catch ex As Exception
        End Try
    End Sub

#Region "更新后刷新状态"

    Private Sub tmrUpgrade_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrUpgrade.Tick
        If _CheckUpgrade Then
            If m_index = 1 Then
                mNotifyIcon.Icon = My.Resources.welmero_check1
                m_index = 2
            ElseIf m_index = 2 Then
                mNotifyIcon.Icon = My.Resources.welmero_check2
                m_index = 3
            ElseIf m_index = 3 Then
                mNotifyIcon.Icon = My.Resources.welmero_check3
                m_index = 4
            ElseIf m_index = 4 Then
                mNotifyIcon.Icon = My.Resources.welmero_check4
                m_index = 1
            End If
        Else
            mNotifyIcon.Icon = My.Resources.notifyicon
            tmrUpgrade.Stop()
        End If
    End Sub

#End Region

#Region "显示用户管理的列表中某个用户的文件分享数据"

    Private m_DeviceFiles As New Dictionary(Of String, frmFile)


    ''' <summary>
    ''' 显示某个用户的文件分享数据
    ''' </summary>
    ''' <param name="device">设备</param>
    ''' <remarks></remarks>
    Public Sub ShowFileSharingByDevice(ByVal device As iPhoneDevice)
        Try

            ShowFileSharing(True)

            m_fileSharingDevice = device

            Dim loadFileIphone As frmFile = GetShowFileInstance(m_fileSharingDevice)
            ' Shown only on its own page: under Mono a window shown on the hidden (zero-width) page
            ' overflows the stack when the page is laid out again.
            If m_enumUserFormType = UserFormType.FileSharingForm AndAlso m_state = PageState.FileSharing Then
                If Not loadFileIphone.Visible Then
                    loadFileIphone.Show()
                End If

                ShowForm(loadFileIphone)
            End If

        Catch ex As Exception
            Common.LogException(ex.ToString())
        End Try

    End Sub

#End Region

    Private Function GetShowFileInstance(ByVal device As iPhoneDevice) As frmFile
        Dim loadFileIphone As frmFile = Nothing

        If m_DeviceFiles.ContainsKey(device.Identifier) Then
            loadFileIphone = m_DeviceFiles.Item(device.Identifier)
        End If

        If loadFileIphone IsNot Nothing Then
            Return loadFileIphone
        End If

        loadFileIphone = New frmFile(Language, device, FileFormType.FileSharing, Me, _deviceManager)
        loadFileIphone.Name = device.Identifier
        loadFileIphone.TopLevel = False
        m_DeviceFiles.Add(device.Identifier, loadFileIphone)
        pnlFileSharing.Controls.Add(loadFileIphone)

        Return loadFileIphone

    End Function

#Region "控件"

#End Region

End Class
