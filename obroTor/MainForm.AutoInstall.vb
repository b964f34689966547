Imports Welmero.Device
Imports Welmero.CoreFoundation
Imports System.IO
Imports Welmero.Components
Imports System.Threading

Partial Public Class MainForm
    Inherits tbBaseGuiForm


    Private _autoCheckNewThread As Thread
    Private USERCHARSET As String
    Private tempKey As String
    Private _autoInstallHasProcessedList As Queue(Of KeyValuePair(Of String, String))

#Region "自动安装"

    Private _uploadingDevice As iPhoneDevice
    Private dataGridView1 As tbDataGridView
    'key为devie.Identifier

    Private Sub onProgressChanged(ByVal state As InstallState, ByVal dataRow As DataGridViewRow, ByVal downNotice As MultiThreadDownloadItem)
        Dim installApps As List(Of FileSharingPackageInfo)
        Dim filePath As String
        Dim app As FileSharingPackageInfo
        Dim newtaskdialog As MessageForm
        Dim pDevice As iPhoneDevice
        Dim pHelper As iPhoneInstallHelper
        Dim btn As tbDataGridViewButtonCellEX

        Select Case state
            Case InstallState.Waiting
                pDevice = dataRow.Cells.Item("m_cDevice").Value
                btn = dataRow.Cells.Item("m_cButton")
                btn.Enabled = False

                If Me._dicInstallHelper.ContainsKey(pDevice.Identifier) Then
                    pHelper = Me._dicInstallHelper.Item(pDevice.Identifier)
                    app = PackageInfoReader.GetPackageInfo(downNotice.ItemInfo.FilePath, False, True)
                    pHelper.RemoveAbandonApp(app)
                End If

            Case InstallState.Transfering
                pDevice = dataRow.Cells.Item("m_cDevice").Value
                btn = dataRow.Cells.Item("m_cButton")
                btn.Enabled = False

                If Me._dicInstallHelper.ContainsKey(pDevice.Identifier) Then
                    pHelper = Me._dicInstallHelper.Item(pDevice.Identifier)
                    pHelper.UploadCancle()
                End If

            Case InstallState.Installing
                If Me._uploadingDevice Is Nothing Then
                    newtaskdialog = New MessageForm(Me.Language, MessageInfoType.OK, "KeyAutoInstallStartUnZipping", False)
                    newtaskdialog.ShowDialog(Me)
                    Exit Sub
                End If

                Try
                    pHelper = Me._dicInstallHelper.Item(Me._uploadingDevice.Identifier)
                    installApps = New List(Of FileSharingPackageInfo)
                    filePath = downNotice.ItemInfo.FilePath

                    '判断文件是否存在
                    If Len(filePath) > 0 AndAlso File.Exists(filePath) Then
                        If filePath.ToLower().EndsWith("") OrElse filePath.ToLower().EndsWith("") Then
                            app = Welmero.Device.PackageInfoReader.GetPackageInfo(downNotice.ItemInfo.FilePath, False, True)
                            installApps.Add(app)
                            dataRow.Cells.Item("m_cDevice").Value = Me._uploadingDevice
                            pHelper.RemoveAbandonApp(app)
                        Else
                            Dim newtaskdialog2 As MessageForm = New MessageForm(Me.Language, MessageInfoType.OK, "", False)
                            newtaskdialog2.ShowDialog(Me)
                        End If
                    Else
                        Dim showMessageBoxString As String
                        showMessageBoxString = "OpeningSoftFileNotExist"
                        Dim newtaskdialog3 As MessageForm = New MessageForm(Me.Language, MessageInfoType.OK, showMessageBoxString, False)
                        newtaskdialog3.ShowDialog(Me)
                    End If

                    pHelper.StartToInstallApp(installApps)
                Catch ex As Exception
                    Common.LogException(ex.ToString())
                    Exit Sub
                End Try
        End Select

    End Sub

    Private Sub UpdateTaskStatus()
        Dim statusCell As tbDataGridViewStatusCell
        For Each dt As DataGridViewRow In Me.dataGridView1.Rows
            statusCell = dt.Cells("m_cStatus")
            If statusCell.DispalyStatus = Status.InstallSucceed OrElse statusCell.DispalyStatus = Status.InstallFailed Then
                SetDownloadRowStatus(dt, Status.Complete, -1, "", "", "")
            End If
        Next
    End Sub

    Private Sub onProgressChanged(ByVal filepath As String, ByVal p As Integer, ByVal state As String)
        Dim row As DataGridViewRow

        If Me.InvokeRequired Then
            Me.Invoke(New InstallProgressChangeDelegate(AddressOf onProgressChanged), filepath, p, state)
            Exit Sub
        End If

        row = GetDownloadRowByFilePath(filepath)
        If row Is Nothing Then
            Exit Sub
        End If

        '判断是当前任务是安装任务 如果不是则退出
        If row.Cells.Item("m_cButton").Tag Is Nothing Then
            Exit Sub
        End If

        If p <> -1 Then
            Exit Sub
        End If

        SetInstallState(InstallState.UnSucceed, row.Cells("m_cButton"), row, "")
    End Sub

    Private Sub onProgressChanged(ByVal filepath As String, ByVal p As InstallState, ByVal leftTime As String, ByVal state As String)
        Dim row As DataGridViewRow

        If Me.InvokeRequired Then
            Me.Invoke(New MainFileDownProgressChangeDelegate(AddressOf onProgressChanged), filepath, p, leftTime, state)
            Exit Sub
        End If

        If File.Exists(filepath) Then
            row = GetDownloadRowByFilePath(filepath)
            If row Is Nothing Then
                Exit Sub
            End If
            If row.Cells("m_cDevice").Value Is Nothing Then
                Exit Sub
            End If
            SetInstallState(p, row.Cells("m_cButton"), row, leftTime)
        End If
    End Sub

    Public Sub ProcessAutoInstallArgs(ByVal strArgs As String, Optional ByVal isCenterParent As Boolean = True, Optional ByVal isStartUp As Boolean = True, Optional ByVal isFormAtStartup As Boolean = False)
        Dim strCmdType As String
        Dim strUrl As String
        Dim InstallFileMode As Boolean
        Dim strAutoFromBBSURL As String
        Dim strDecrypt As String
        Dim strPath As String
        Dim strTitle As String
        Dim strSiteInfo As String
        Dim netdisk As NetDiskSource
        Dim dialog As NewTaskForm
        Dim strMD5 As String
        Dim strFileName As String
        Dim strWebUrl As String
        Try
            If Me.WindowState = FormWindowState.Minimized Then
                isCenterParent = False
            Else
                Me.Activate()
            End If

            '缓冲下载
            If Not strArgs.Contains("") AndAlso Not strArgs.StartsWith("") Then
                Return
            End If

            strCmdType = Welmero.CoreFoundation.Utility.GetParamValueFromQuery("", strArgs, USERCHARSET).ToLower().Trim()
            strUrl = Welmero.CoreFoundation.Utility.GetParamValueFromQuery("path", strArgs, USERCHARSET)
            If strUrl.Length = 0 Then
                Return
            End If

            Select Case strCmdType
                Case ""
                    If strUrl.ToLower().Contains("") Then
                        AddDownTask(strUrl, "")
                    End If

                Case ""
                    InstallFileMode = CBool(IIf(strArgs.IndexOf("") >= 0, False, True))
                    Dim strData As String = Welmero.CoreFoundation.Utility.GetParamValueFromQuery("", strArgs, USERCHARSET, InstallFileMode).Replace("", "").Trim("/"c)
                    If strData.Length = 0 Then
                        Me.SetMainBalloonTipText("", 0)
                        Return
                    End If

                    strDecrypt = Welmero.CoreFoundation.Common.DecryptDES(strData, tempKey, tempKey)
                    strTitle = Welmero.CoreFoundation.Utility.GetParamValueFromQuery("", strDecrypt, USERCHARSET)
                    strSiteInfo = String.Format("", Welmero.CoreFoundation.Utility.GetParamValueFromQuery("", strArgs, USERCHARSET))
                    strPath = strTitle & strSiteInfo

                    strAutoFromBBSURL = Welmero.CoreFoundation.Utility.GetParamValueFromQuery("file", strDecrypt, USERCHARSET)
                    If strAutoFromBBSURL.Length > 0 Then
                        strAutoFromBBSURL = System.Web.HttpUtility.UrlDecode(strAutoFromBBSURL)
                    End If

                    Dim action As New KeyValuePair(Of String, String)(strPath, strAutoFromBBSURL)
                    If Not Me._autoInstallHasProcessedList.Contains(action) Then
                        Me._autoInstallHasProcessedList.Enqueue(action)
                        Me.SetMainBalloonTipText(IIf(strAutoFromBBSURL.Length > 0, strAutoFromBBSURL & "", "") & "KeyEndTaskAdded", 0)
                    End If

                    ExtLang()

                Case ""
                    netdisk = Welmero.CoreFoundation.Utility.CheckUrlIsNetDisk(strUrl)
                    If netdisk <> NetDiskSource.OTHER Then
                        FileDownWithNetDisk(netdisk, strUrl, "")
                    ElseIf strUrl.ToLower().Contains(WebUrl.AutoInstallInBBSUrl) Then
                        AddDownTask(strUrl, "")
                    Else
                        Welmero.CoreFoundation.Common.OpenExplorer(strUrl)
                    End If

                Case ""
                    strFileName = Welmero.CoreFoundation.Utility.GetParamValueFromQuery("", strArgs, USERCHARSET)
                    strMD5 = String.Empty
                    If strUrl.Contains("") Then
                        strMD5 = Welmero.CoreFoundation.Utility.GetParamValueFromQuery("", strArgs, USERCHARSET)
                    End If

                    If strFileName.Length = 0 Then
                        strFileName = strUrl
                    ElseIf strFileName.ToLower().EndsWith("") Then
                        strMD5 = Welmero.CoreFoundation.Utility.GetParamValueFromQuery("", strArgs, USERCHARSET)
                    End If

                    strFileName = CheckFileName(strFileName)
                    dialog = New NewTaskForm(Me.Language, Me._DownManage, True, False, isStartUp, strUrl, strFileName, strMD5)
                    If Welmero.CoreFoundation.Common.CheckFormExist(GetType(NewTaskForm)) Is Nothing Then
                        If Me.WindowState = FormWindowState.Minimized OrElse Not Me.Visible Then
                            dialog.StartPosition = FormStartPosition.CenterScreen
                        Else
                            dialog.StartPosition = FormStartPosition.CenterParent
                        End If
                        dialog.Show()
                    Else
                        dialog.StartPosition = FormStartPosition.CenterScreen
                        dialog.Show()
                    End If

                Case Else
                    strWebUrl = Welmero.CoreFoundation.Utility.GetParamValueFromQuery("", strArgs, USERCHARSET)
                    OpenWebUrl(strWebUrl, isFormAtStartup)
            End Select

        Catch ex As Exception
            Welmero.CoreFoundation.Common.Log(ex.ToString())
        End Try

    End Sub

    Private Sub autoCheckNewSoftInstall()
        Dim arr = SoftInstallDB.GetInstance().GetAllSoftInfo()
        Dim isUploaded As Boolean

        If arr IsNot Nothing AndAlso arr.Length > 0 Then
            isUploaded = HtmlHelper.UploadObroTorSoftInstall(arr)
            If isUploaded Then
                SoftInstallDB.GetInstance().UpdateUploadedSoftInfo(arr)
            End If
        End If
    End Sub

    Private Sub AutoCheckNewDLL()
        If Me._autoCheckNewThread Is Nothing OrElse (Me._autoCheckNewThread.ThreadState And ThreadState.Stopped) = ThreadState.Stopped Then
            Me._autoCheckNewThread = New Thread(New ThreadStart(AddressOf autoCheckNewSoftInstall))
            Me._autoCheckNewThread.IsBackground = True
        Else
            Exit Sub
        End If
        Me._autoCheckNewThread.Start()
    End Sub

#End Region

End Class
