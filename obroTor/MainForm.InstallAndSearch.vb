' Handles the Install button and the search box for the form's application lists. On the local
' page, Install reads packages picked in a file dialog and hands them to the visible list.
' Otherwise it gathers completed downloads from the selected grid rows, in row order, and passes
' them to the current device's install helper. Typing in the search box starts a background thread
' that calls back onto the UI thread to filter the rows of _AppList by the field chosen in the
' search-type menu, including its pinyin forms. StartFilter and SelectAppList choose which list in
' pnlSoft is visible and becomes _AppList.
Imports Welmero.CoreFoundation
Imports Welmero.Device
Imports Welmero.Components


Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    Dim _CurrentPageKey As PageKey
    ''' <summary>
    ''' The latest filter thread; each text change replaces it.
    ''' </summary>
    Dim _searchThread As Threading.Thread
    Dim _curDevice As iPhoneDevice
    ''' <summary>
    ''' The list currently shown in pnlSoft, set by StartFilter or SelectAppList; filtering and
    ''' local install do nothing while it is Nothing.
    ''' </summary>
    Dim _AppList As tbDataGridViewEX
    Dim grid As Welmero.Components.tbDataGridView
    ''' <summary>
    ''' Chooses which column ShowCaseAppList matches against; set only by the three search-type menu
    ''' handlers.
    ''' </summary>
    Dim _menuItemState As MenuItemState

    Private Sub btnInstall_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInstall.Click
        Dim ofd As OpenFileDialog
        Dim listPackage As List(Of FileSharingPackageInfo)
        Dim pkinfo As FileSharingPackageInfo
        Dim installHelper As iPhoneInstallHelper
        Dim listAppFilePath As List(Of FileSharingPackageInfo)
        Dim listSelectAppRow As List(Of DataGridViewRow)
        Dim downloadItem As MultiThreadDownloadItem
        Dim downRow As DataGridViewRow
        Dim filePath As String
        Dim curPackageInfo As FileSharingPackageInfo
        Dim msgFrom As MessageForm
        Dim installResultMsg As String
        Dim locPackageArr() As String
        Dim btnCell As tbDataGridViewButtonCellEX
        Dim tempRow As DataGridViewRow

        ' On the local page, install works from files the user picks, not from grid rows.
        If _CurrentPageKey = PageKey.Location Then
            If _AppList Is Nothing Then
                Exit Sub
            End If
            ' The list named "fileselect" never starts an install from here.
            If _AppList.Name = "fileselect" Then
                Return
            End If
            ofd = New OpenFileDialog()
            ofd.Multiselect = True
            ofd.Title = "en-US"
            ofd.Filter = "Application(*.ipk,*.ipa)|*.ipa;*.ipk|All files(*.*)|*.*"

            If ofd.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            listPackage = New List(Of FileSharingPackageInfo)
            locPackageArr = ofd.FileNames
            For Each locPath As String In locPackageArr
                ' Files for which the reader returns Nothing are skipped, so listPackage can be
                ' empty; it is still passed on.
                pkinfo = PackageInfoReader.GetPackageInfo(locPath)
                If pkinfo IsNot Nothing Then
                    listPackage.Add(pkinfo)
                End If
            Next
            _AppList.StartToInstallApp(listPackage)
            Exit Sub
        End If

        If _curDevice Is Nothing OrElse grid.SelectedRows.Count <= 0 Then
            Exit Sub
        End If

        installHelper = _dicInstallHelper(_curDevice.Identifier)

        listAppFilePath = New List(Of FileSharingPackageInfo)
        listSelectAppRow = grid.SelectedRows.Cast(Of DataGridViewRow).ToList()
        tempRow = Nothing

        ' Exchange sort that orders the rows by ascending Index so installs queue top to bottom
        ' whatever order SelectedRows gives, e.g. indices 5,2,7: num=0 swaps 5 and 2 giving 2,5,7,
        ' then 2>7 and 5>7 fail, leaving 2,5,7.
        For num As Integer = 0 To listSelectAppRow.Count - 2
            For j As Integer = num + 1 To listSelectAppRow.Count - 1
                If listSelectAppRow(num).Index > listSelectAppRow(j).Index Then
                    tempRow = listSelectAppRow(num)
                    listSelectAppRow(num) = listSelectAppRow(j)
                    listSelectAppRow(j) = tempRow
                End If
            Next
        Next

        ' A row is installed only if it has a file path, its download is Completed, and its button
        ' cell is enabled and in the Install state.
        For Each downRow In listSelectAppRow
            downloadItem = CType(downRow.Tag, MultiThreadDownloadItem)
            filePath = downloadItem.ItemInfo.FilePath
            If filePath.Length <= 0 Then
                Continue For
            End If

            If downloadItem.ItemInfo.Status <> TaskState.Completed Then
                Continue For
            End If

            btnCell = CType(downRow.Cells(tbDataGridView.columnKey_Button), tbDataGridViewButtonCellEX)
            If Not btnCell.Enabled OrElse btnCell.tbButtonState <> ButtonState.Install Then
                Continue For
            End If

            ' A row whose file is not an IPK or IPA shows its own message box, so several such
            ' rows give one dialog each.
            If (filePath.ToLower.EndsWith(DownloadFileExt.IPK) OrElse filePath.ToLower.EndsWith(DownloadFileExt.IPA)) Then
                curPackageInfo = PackageInfoReader.GetPackageInfo(downloadItem.ItemInfo.FilePath, False, True)
                listAppFilePath.Add(curPackageInfo)
                ' Records the target device on the Operate cell so later handling of this row
                ' knows which device it went to.
                downRow.Cells(tbDataGridView.columnKey_Operate).Tag = _curDevice
                installHelper.RemoveAbandonApp(curPackageInfo)
            Else
                installResultMsg = "检测到无与可安装的文件,取消安装"
                msgFrom = New MessageForm(Me.Language, MessageInfoType.OK, installResultMsg, False)
                msgFrom.ShowDialog(Me)
            End If
        Next

        ' The helper is only called when at least one package was collected.
        If (listAppFilePath.Count <= 0) Then
            Exit Sub
        Else
            installHelper.StartToInstallApp(listAppFilePath)
        End If

    End Sub

    ''' <summary>
    ''' Each keystroke starts a fresh filter thread with the trimmed text.
    ''' </summary>
    Private Sub tbSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbSearch.TextChanged
        SearchFilterShowImpl(tbSearch.Text.Trim)
    End Sub

    Private Sub tbSearch_SearchTypeClick(ByVal sender As Object, ByVal e As EventArgs) Handles tbSearch.SearchTypeClick
        Dim m As System.Drawing.Point
        ' Opens the search-type menu at the bottom-left corner of the search box.
        m = New System.Drawing.Point(0, tbSearch.Height)
        Me.munSearch.Show(Me.tbSearch, m)
    End Sub

    Private Sub menuItemSoftName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemSoftName.Click
        ' Clicking the item that is already checked does nothing; otherwise the three items act as
        ' a radio group and the filter reruns at once on the new field.
        If Me.menuItemSoftName.Checked Then
            Exit Sub
        End If

        menuItemSoftName.Checked = True
        menuItemAccount.Checked = False
        menuItemType.Checked = False
        _menuItemState = MenuItemState.SoftName
        SearchFilterImpl(tbSearch.Text.Trim)
    End Sub

    Private Sub menuItemAccount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemAccount.Click
        If Me.menuItemAccount.Checked Then
            Exit Sub
        End If

        menuItemSoftName.Checked = False
        Me.menuItemAccount.Checked = True
        menuItemType.Checked = False

        _menuItemState = MenuItemState.Account
        SearchFilterImpl(tbSearch.Text.Trim)
    End Sub

    Private Sub menuItemType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuItemType.Click
        If Me.menuItemType.Checked Then
            Exit Sub
        End If

        menuItemSoftName.Checked = False
        menuItemAccount.Checked = False
        menuItemType.Checked = True
        _menuItemState = MenuItemState.Type
        SearchFilterImpl(tbSearch.Text.Trim)
    End Sub

    ''' <summary>
    ''' Stops the search thread if it has not finished, logging any error instead of throwing it.
    ''' </summary>
    Private Sub SearchFilterShowImpl()
        Try
            If Not _searchThread Is Nothing Then
                If _searchThread.ThreadState <> Threading.ThreadState.Stopped Then
                    Common.KillThread(_searchThread)
                End If
            End If
        Catch ex As Exception
            Common.Log(ex)
        End Try

    End Sub

    Private Sub SearchFilterShowImpl(ByVal text As Object)
        ' An unfinished earlier search is aborted first, so only the newest text is applied.
        If _searchThread IsNot Nothing Then
            If _searchThread.ThreadState <> Threading.ThreadState.Stopped Then
                _searchThread.Abort()
            End If
        End If

        _searchThread = New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf StartSearchFilterThread))
        _searchThread.IsBackground = True
        _searchThread.Start(text)
    End Sub

    ''' <summary>
    ''' Runs on the background thread but at once marshals itself onto the UI thread with Invoke, so
    ''' the filtering touches controls only on the UI thread; errors are logged.
    ''' </summary>
    Private Sub StartSearchFilterThread(ByVal text As Object)
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New CallBackFunc(AddressOf StartSearchFilterThread), text)
            Else
                SearchFilterImpl(text)
            End If
        Catch ex As Exception
            Common.Log(ex.ToString)
        End Try
    End Sub

    Private Sub SearchFilterImpl(ByVal text As Object)
        ' The menu handlers and StartFilter call this directly, so the check lets it run from
        ' either thread.
        If Me.InvokeRequired Then
            Me.Invoke(New CallBackFunc(AddressOf SearchFilterImpl), text)
            Exit Sub
        End If

        If _AppList Is Nothing Then
            Exit Sub
        End If

        ' Clear the selection, filter, then select the first visible row, so after a search a
        ' match is highlighted if there is one.
        _AppList.ClearSelection()
        ShowCaseAppList(_AppList, CStr(text))
        UpdateBtnSelectDeviceText()

        For Each selectRow As tbDataGridViewRow In _AppList.Rows
            If selectRow.Visible Then
                selectRow.Selected = True
                Exit For
            End If
        Next
    End Sub

    Private Sub ShowCaseAppList(ByVal appList As DataGridView, ByVal text As String)
        Dim selectRow As DataGridViewRow
        Dim pyComplete As String
        Dim pyShort As String

        ' Matching ignores case because both the text and the candidates are lowercased.
        text = text.ToLower

        For Each selectRow In appList.Rows
            Dim canSearchName As String = ""

            Select Case _menuItemState
                Case MenuItemState.SoftName
                    ' Appending "" turns a Nothing cell value into an empty string, so CStr and
                    ' the later calls get a string.
                    canSearchName = CStr(selectRow.Cells(tbDataGridView.columnKey_AppName).Value & "")
                Case MenuItemState.Account
                    canSearchName = CStr(selectRow.Cells(tbDataGridView.columnKey_Name).Value & "")
                Case MenuItemState.Type
                    canSearchName = CStr(selectRow.Cells(tbDataGridView.columnKey_AppType).Value & "")
            End Select

            ' A row matches on its field, its full pinyin or its first-letter pinyin; e.g. typing
            ' "wx" finds a name whose first letters spell "wx" even when the field itself does not
            ' contain it.
            pyComplete = PinYinUtil.ToPinYin(canSearchName, PinYinOptions.Default)
            pyShort = PinYinUtil.ToPinYin(canSearchName, PinYinOptions.FirstLetterOnly)

            ' Empty text shows every row.
            If text.Length <= 0 OrElse canSearchName.ToLower.Contains(text) OrElse pyComplete.ToLower.Contains(text) OrElse pyShort.ToLower.Contains(text) Then
                selectRow.Visible = True
            Else
                selectRow.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Names compare case-insensitively and every other control is hidden; the matching control is
    ''' refiltered only if it was hidden, and the CType throws if it is not a tbDataGridViewEX.
    ''' </summary>
    Private Sub StartFilter(ByVal name As String)
        For Each ctrl As Control In pnlSoft.Controls
            If String.Compare(ctrl.Name, name, True) = 0 Then
                If Not ctrl.Visible Then
                    ctrl.Visible = True
                    _AppList = CType(ctrl, tbDataGridViewEX)
                    SearchFilterImpl(tbSearch.Text.Trim)
                End If
            Else
                ctrl.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unlike StartFilter, always shows the list and clears the search box; when the box held text,
    ''' clearing it raises TextChanged, which refilters with empty text and shows every row.
    ''' </summary>
    Private Sub SelectAppList(ByVal name As String)
        For Each ctrl As Control In pnlSoft.Controls
            If String.Compare(ctrl.Name, name, True) = 0 Then
                ctrl.Visible = True
                _AppList = CType(ctrl, tbDataGridViewEX)
                tbSearch.Text = ""
            Else
                ctrl.Visible = False
            End If
        Next
    End Sub

End Class
