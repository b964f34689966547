' Keeps one software list per connected device and shows the current one's device and count on the
' select button and label. A connecting device gets a tbDataGridViewEX in pnlSoft, which becomes
' currentDeviceList before its software is loaded; a disconnect removes the panel control and the
' _dicSoftDgvEX entry with that identifier. UpdateBtnSelectDeviceText and DeleteRow re-enter
' themselves through Invoke when called off the UI thread. Clicks in dgvSoft lead to deletion,
' install-state changes or a help page. The ReconnectFlag field gates every progress message.
Imports System.Threading

Imports Welmero.CoreFoundation
Imports Welmero.Device

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

#Region "私有变量"

    ''' <summary>
    ''' 标识主窗体的显示类型
    ''' </summary>
    Private deviceType As MainFormType

    ''' <summary>
    ''' 当前页的设备管理类
    ''' </summary>
    Private currentDeviceList As tbDataGridViewEX

    ''' <summary>
    ''' 软件包路径(小写)=软件包信息
    ''' </summary>
    Private dicPackageInfos As Dictionary(Of String, FileSharingPackageInfo)

    ''' <summary>
    ''' 按钮上能够显示的文字宽度
    ''' </summary>
    Private iShortTextLen As Integer

    ''' <summary>
    ''' Read here only by RefreshSoftNum, which refreshes only when both this and ReconnectFlag are
    ''' True.
    ''' </summary>
    Private isIPhone As Boolean

    ''' <summary>
    ''' When False, RefreshSoftNum, LoadNumChange and PromptMessage leave the label unchanged.
    ''' </summary>
    Private ReconnectFlag As Boolean

    ''' <summary>
    ''' 主窗体的锁定对象
    ''' </summary>
    Private Shared ReadOnly syncLockWindow As Object

#End Region

#Region "方法"

    ''' <summary>
    ''' Each removal is guarded by a key check, so an unknown or repeated identifier does nothing;
    ''' ControlCollection.RemoveByKey matches on the control's Name.
    ''' </summary>
    Private Sub OnDeviceDisconnect(ByVal identifier As String)

        If pnlSoft.Controls.ContainsKey(identifier) Then
            pnlSoft.Controls.RemoveByKey(identifier)
        End If

        If _dicSoftDgvEX.ContainsKey(identifier) Then
            _dicSoftDgvEX.Remove(identifier)
        End If

    End Sub

    Private Sub onDeviceConnected(ByVal iDevice As iPhoneDevice)

        ' Calls from worker threads re-enter this method on the UI thread before any control is
        ' touched.
        If Me.InvokeRequired Then
            Me.Invoke(New onDeviceConnectedDelegate(AddressOf onDeviceConnected), iDevice)
        Else
            SyncLock syncLockWindow
                ' Kept so that a failed connection can put the label back as it was.
                Dim softNumText As String = lblSoftNum.Text
                Try
                    btnSelectDevice.Visible = True
                    btnSelectDevice.Text = GetDeviceShortName(iDevice.DeviceName, btnSelectDevice.Font)
                    btnSelectDevice.tbIconImage = GetDeviceIcon(iDevice)

                    ' Both buttons are disabled during the scan; DoEvents paints the new label
                    ' text before the list is built and loaded on this thread.
                    btnSelectDevice.Enabled = False
                    lblSoftNum.Text = "正在扫描设备上所有的软件包"
                    btnInstall.Enabled = False
                    Application.DoEvents()

                    ' Item throws if no install helper is registered for this identifier; the
                    ' Catch then logs it, enables the buttons and puts back the label's text, so no
                    ' list is added and currentDeviceList keeps its previous value.
                    Dim sflist As New tbDataGridViewEX(Language, iDevice.Identifier, iDevice, _dicInstallHelper.Item(iDevice.Identifier))

                    pnlSoft.Controls.Add(sflist)
                    Me.currentDeviceList = sflist
                    LoadDeviceSoftware(iDevice.Identifier)
                Catch ex As Exception
                    Common.LogException(ex.ToString())
                    btnSelectDevice.Enabled = True
                    btnInstall.Enabled = True
                    lblSoftNum.Text = softNumText
                End Try
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Counts visible rows whose button is not in the InstallSucceed state. For example, 5 rows
    ''' with one hidden and one installed give 3; the DirectCast throws if a colButton cell is
    ''' another type.
    ''' </summary>
    Private Function GetSoftwareCount(ByVal dgv As Welmero.Components.tbDataGridView) As Integer
        Dim counts As Integer = 0
        Dim cell As tbDataGridViewButtonCellEX
        For Each dr As Welmero.Components.tbDataGridViewRow In dgv.Rows

            cell = DirectCast(dr.Cells("colButton"), tbDataGridViewButtonCellEX)
            If dr.Visible AndAlso cell.tbButtonState <> ButtonState.InstallSucceed Then
                counts += 1
            End If
        Next
        Return counts
    End Function

    Public Sub UpdateBtnSelectDeviceText()

        If Me.InvokeRequired Then

            ' ThreadStart matches this method's empty signature, so it can serve as the Invoke
            ' delegate.
            Me.Invoke(New ThreadStart(AddressOf UpdateBtnSelectDeviceText))

        Else
            ' Without a device list shown there is nothing to show on the button.
            If currentDeviceList Is Nothing Then Return
            ' A list with this Name is the no-device case: the icon is cleared, the label shows
            ' the mode from GetDeviceMode, the Simple form hides the button, and the software
            ' count is skipped.
            If currentDeviceList.Name = "IpodSofwareNum" Then
                btnSelectDevice.Text = "没有找到设备"
                btnSelectDevice.tbIconImage = Nothing

                lblSoftNum.Text = String.Format("正处于{0}状态下", GetDeviceMode(currentDeviceList))

                If deviceType = MainFormType.Simple Then
                    btnSelectDevice.Visible = False
                End If
                Return
            Else
                btnSelectDevice.Text = GetDeviceShortName(currentDeviceList._Device.DeviceName, btnSelectDevice.Font)
                btnSelectDevice.tbIconImage = GetDeviceIcon(currentDeviceList._Device)
            End If

            lblSoftNum.Text = String.Format("共{0}个可安装的软件", GetSoftwareCount(currentDeviceList))

            If deviceType = MainFormType.Simple Then
                ' Simple layout: the install button's X is the form width minus the select
                ' button's width minus 25, e.g. 600 - 150 - 25 = 425, on the select button's row.
                btnSelectDevice.Size = New Size(150, 28)
                btnInstall.Location = New Point(Me.Width - btnSelectDevice.Width - 25, btnSelectDevice.Location.Y)
                btnInstall.Text = "确定"
                btnInstall.Enabled = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the name one character at a time, measuring each prefix with TextRenderer. It stops
    ''' at the first prefix wider than iShortTextLen, keeping the character that overflowed, so the
    ''' result can be slightly wider than that limit. An empty name gives "".
    ''' </summary>
    Public Function GetDeviceShortName(ByVal strText As String, ByVal textFont As Font) As String
        Dim isCut As Boolean
        Dim str As String

        str = ""
        isCut = False
        For Each c As Char In strText.ToCharArray()
            str &= c.ToString()
            If TextRenderer.MeasureText(str, textFont).Width > iShortTextLen Then
                isCut = True
                Exit For
            End If
        Next

        ' The name is passed as a format argument, not as part of the format string, so braces in
        ' a device name are not read as format items.
        Return String.Format("{0}" & IIf(isCut, "...", ""), str)
    End Function

    Public Sub RefreshSoftNum()
        If ReconnectFlag AndAlso isIPhone Then
            Me.UpdateBtnSelectDeviceText()
        End If
    End Sub

    ''' <summary>
    ''' 设置安装进度
    ''' </summary>
    Public Sub LoadNumChange(ByVal count As Integer, ByVal index As Integer)
        ' Writes lblSoftNum directly with no Invoke, so callers must be on the UI thread; DoEvents
        ' repaints the label between uploads.
        If ReconnectFlag Then
            lblSoftNum.Text = String.Format("共{0}个软件正在准备安装,正在上传第{1}个软件", count, index)
            Application.DoEvents()
        End If
    End Sub


    ''' <summary>
    ''' Has the same signature as PromptMessage, so it can wrap that method for Invoke.
    ''' </summary>
    Public Delegate Sub PromptMessageDelegate(ByVal text As Object)
    Public Sub PromptMessage(ByVal text As Object)
        If ReconnectFlag Then
            lblSoftNum.Text = CStr(text)
            Application.DoEvents()
        End If
    End Sub

    Private Delegate Sub DeleteRowDeletegate(ByVal lstRows As List(Of DataGridViewRow), ByVal lstpackages As List(Of FileSharingPackageInfo), ByVal skipName As String)
    ''' <summary>
    ''' On the UI thread, removes rows from every other device list whose sixth cell (index 5)
    ''' equals that cell in any given row. It then drops the given packages from dicPackageInfos and
    ''' refreshes the button and count.
    ''' </summary>
    Private Sub DeleteRow(ByVal lstRows As List(Of DataGridViewRow), ByVal lstpackages As List(Of FileSharingPackageInfo), ByVal skipName As String)

        If Me.InvokeRequired Then


            Me.Invoke(New DeleteRowDeletegate(AddressOf DeleteRow), lstRows, lstpackages, skipName)

        Else
            For Each dgvEX As Control In pnlSoft.Controls
                ' The type is matched by its exact name, so subclasses of tbDataGridViewEX are
                ' skipped, as is the list whose Name equals skipName.
                If String.Compare(dgvEX.GetType().Name, "tbDataGridViewEX") = 0 AndAlso dgvEX.Name <> skipName Then
                    ' A copy of the rows is walked, as matching rows are removed from the grid.
                    For Each dgvRow As DataGridViewRow In DirectCast(dgvEX, tbDataGridViewEX).Rows.Cast(Of DataGridViewRow)().ToList()
                        For Each dr As DataGridViewRow In lstRows
                            If dgvRow.Cells(5).Value = dr.Cells(5).Value Then
                                DirectCast(dgvEX, tbDataGridViewEX).Rows.Remove(dgvRow)
                            End If
                        Next
                    Next
                End If
            Next

            If dicPackageInfos IsNot Nothing Then
                For Each info As FileSharingPackageInfo In lstpackages
                    ' Keys are lower-cased here to match how the dictionary stores package paths.
                    If (dicPackageInfos.ContainsKey(info.PackagePath.ToLower)) Then
                        dicPackageInfos.Remove(info.PackagePath.ToLower)
                    End If
                Next
            End If

            UpdateBtnSelectDeviceText()


        End If
    End Sub

    ''' <summary>
    ''' 单元表单点击事件
    ''' </summary>
    Private Sub SoftList_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' Works on dgvSoft rather than on sender. Header clicks (RowIndex -1) are ignored. A delete
    ''' passes a one-row list and whether its image shows Complete, and only visible buttons act. A
    ''' failed status opens the help page only if it carries a tooltip.
    ''' </summary>
    Private Sub SoftList_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim imageCell As tbDataGridViewImageCellEX
        Dim isComplete As Boolean
        Dim lstRows As List(Of DataGridViewRow)
        Dim statusCell As tbDataGridViewStatusCell

        If dgvSoft Is Nothing Then
            Return
        End If

        If e.RowIndex = -1 Then
            Return
        End If

        If dgvSoft.Columns(e.ColumnIndex).Name = "colDelete" Then
            lstRows = New List(Of DataGridViewRow)
            lstRows.Add(dgvSoft.Rows(e.RowIndex))
            isComplete = False
            imageCell = CType(dgvSoft.Rows(e.RowIndex).Cells("colImage"), tbDataGridViewImageCellEX)
            If imageCell.tbImageStyle = Status.Complete Then
                isComplete = True
            End If
            DeleteSoftware(lstRows, isComplete)
        ElseIf dgvSoft.Columns(e.ColumnIndex).Name = "colButton" Then
            Dim buttonCell As tbDataGridViewButtonCellEX = CType(dgvSoft.Rows(e.RowIndex).Cells("colButton"), tbDataGridViewButtonCellEX)
            If buttonCell.Visible Then
                SoftInstallOrDelete(dgvSoft.Rows(e.RowIndex))
            End If
        ElseIf dgvSoft.Columns(e.ColumnIndex).Name = "colStatus" Then
            statusCell = CType(dgvSoft.Rows(e.RowIndex).Cells("colStatus"), tbDataGridViewStatusCell)
            If statusCell.tbStatus = Status.InstallFailed Then
                If statusCell.ToolTipText.Length > 0 Then
                    Welmero.CoreFoundation.Common.OpenExplorer(Welmero.CoreFoundation.WebUrl.InstallFailDescriptionUrl)
                End If
            End If
        End If
    End Sub

    Private Sub SoftList_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        dgvSoft.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' row.Tag must hold the row's MultiThreadDownloadItem. Start and ReStart both start the
    ''' download, Pause stops it, and the other three buttons move the row to another InstallState;
    ''' any other state does nothing.
    ''' </summary>
    Private Sub SoftInstallOrDelete(ByVal row As DataGridViewRow)

        Dim cell As tbDataGridViewButtonCellEX = DirectCast(row.Cells("colButton"), tbDataGridViewButtonCellEX)

        Dim _download As MultiThreadDownloadItem = CType(row.Tag, MultiThreadDownloadItem)

        Select Case cell.tbButtonState
            Case ButtonState.Start
                ''继续安装
                StartDownload(_download)

            Case ButtonState.Pause
                ''暂停安装
                _DownManage.Stop(_download)
            Case ButtonState.ReStart
                ''重新安装
                StartDownload(_download)
            Case ButtonState.CancelInstall
                ''取消安装 到等待安装
                UpdateStateChanged(InstallState.Waiting, row, _download)
            Case ButtonState.Install
                ''开始安装
                UpdateStateChanged(InstallState.Installing, row, _download)
            Case ButtonState.CancelUpload
                ''停止上传 
                UpdateStateChanged(InstallState.Transfering, row, _download)
        End Select

    End Sub

    ''' <summary>
    ''' Both new-task buttons open the same modal dialog bound to the shared download manager.
    ''' </summary>
    Private Sub NewTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewTask.Click, btnNewTaskCenter.Click
        Dim frm As New NewTaskForm(Language, _DownManage, True, False, True, "", "", "")
        frm.ShowDialog()
    End Sub

#End Region


#Region "刷新 Event"


#Region "顶部事件"

    ''' <summary>
    ''' The old font is captured, the underlined copy assigned, and only then the old one disposed,
    ''' so the label never holds a disposed font.
    ''' </summary>
    Private Sub lblClearDownloaded_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClearDownloaded.MouseHover
        Dim font As Font = lblClearDownloaded.Font
        lblClearDownloaded.Font = New Font(font.FontFamily, font.Size, FontStyle.Underline)
        font.Dispose()
    End Sub

    ''' <summary>
    ''' Mirrors the hover handler: a regular copy replaces the underlined font, which is disposed
    ''' once it is no longer assigned.
    ''' </summary>
    Private Sub lblClearDownloaded_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClearDownloaded.MouseLeave
        Dim font As Font = lblClearDownloaded.Font
        lblClearDownloaded.Font = New Font(font.FontFamily, font.Size, FontStyle.Regular)
        font.Dispose()
    End Sub


#End Region


#End Region


End Class
