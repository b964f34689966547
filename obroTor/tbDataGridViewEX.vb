Imports Welmero.Components
Imports Welmero.CoreFoundation
Imports Welmero.Device

''' <summary>
''' The software list: one row per package (icon, name, version, account, type, path, state, Install
''' and Delete buttons), the row's Tag being its FileSharingPackageInfo. A list made for a device marks
''' the packages already installed there. Installs go through the install helper set on the list, and
''' their progress is shown in the rows.
''' </summary>
Public Class tbDataGridViewEX
    Inherits Welmero.Components.tbDataGridView

    Private _language As LanguageInterface
    Private _installHelper As iPhoneInstallHelper
    Private _softPackages As Dictionary(Of String, FileSharingPackageInfo)

    Public Sub New(language As Welmero.CoreFoundation.LanguageInterface, name As String, device As Welmero.Device.iPhoneDevice, installHelper As Welmero.Components.iPhoneInstallHelper)
        Me.New()
        _language = language
        Me.Name = name
        _Device = device
        SetInstallHelper(installHelper)
    End Sub

    Public Sub New()
        MyBase.New()
        Dock = DockStyle.Fill
        RowTemplate = New tbDataGridViewRow()
        RowTemplate.Height = 40
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        AllowUserToResizeRows = False
        RowHeadersVisible = False
        Me.ReadOnly = True
        SelectionMode = DataGridViewSelectionMode.FullRowSelect
        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        BackgroundColor = Color.White
        Dim img As New DataGridViewImageColumn() With {.Name = "colImage", .HeaderText = "", .Width = 40, .ImageLayout = DataGridViewImageCellLayout.Zoom}
        img.CellTemplate = New tbDataGridViewImageCellEX() With {.ImageLayout = DataGridViewImageCellLayout.Zoom}
        Columns.Add(img)
        Columns.Add(New DataGridViewTextBoxColumn() With {.Name = columnKey_AppName, .HeaderText = "Name", .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill})
        Columns.Add(New DataGridViewTextBoxColumn() With {.Name = "colVersion", .HeaderText = "Version", .Width = 60})
        Columns.Add(New DataGridViewTextBoxColumn() With {.Name = columnKey_Name, .HeaderText = "Account", .Width = 120})
        Columns.Add(New DataGridViewTextBoxColumn() With {.Name = columnKey_AppType, .HeaderText = "Type", .Width = 40})
        Columns.Add(New DataGridViewTextBoxColumn() With {.Name = "colPath", .Visible = False})
        Columns.Add(New DataGridViewTextBoxColumn() With {.Name = "colState", .HeaderText = "", .Width = 130})
        Dim btn As New DataGridViewButtonColumn() With {.Name = "colButton", .HeaderText = "", .Width = 70}
        btn.CellTemplate = New tbDataGridViewButtonCellEX()
        Columns.Add(btn)
        Columns.Add(New DataGridViewButtonColumn() With {.Name = "colDelete", .HeaderText = "", .Width = 60, .Text = "Delete", .UseColumnTextForButtonValue = True})
    End Sub

    ''' <summary>Raised after rows went from the list.</summary>
    Public Event DeleteItemCompleted As EventHandler
    ''' <summary>Raised when a row's Delete button is clicked, with that row.</summary>
    Public Event DeleteItem(sender As Object, rows As List(Of DataGridViewRow))

    Public Property _Device As Welmero.Device.iPhoneDevice

    Public Sub SetInstallHelper(installHelper As Welmero.Components.iPhoneInstallHelper)
        If _installHelper IsNot Nothing Then RemoveHandler _installHelper.InstallStateChanged, AddressOf OnInstallStateChanged
        _installHelper = installHelper
        If _installHelper IsNot Nothing Then AddHandler _installHelper.InstallStateChanged, AddressOf OnInstallStateChanged
    End Sub

    ''' <summary>The packages shown; setting it fills the list anew.</summary>
    Public Property SoftPackages As Dictionary(Of String, Welmero.CoreFoundation.FileSharingPackageInfo)
        Get
            Return _softPackages
        End Get
        Set(value As Dictionary(Of String, Welmero.CoreFoundation.FileSharingPackageInfo))
            _softPackages = value
            Rows.Clear()
            AddItemToDatagridview(value, False)
        End Set
    End Property

    ''' <summary>Adds a row per package (a dictionary of packages) not yet in the list.</summary>
    Public Sub AddItemToDatagridview(packages As Object, a1 As Boolean)
        If InvokeRequired Then
            Invoke(New Action(Of Object, Boolean)(AddressOf AddItemToDatagridview), packages, a1)
            Return
        End If
        If packages Is Nothing Then Return
        Dim installed As Dictionary(Of String, FileSharingPackageInfo) = Nothing
        If _Device IsNot Nothing Then installed = _Device.InstalledApplications(ApplicationType.Any, False)
        For Each pkg As FileSharingPackageInfo In CType(packages, Dictionary(Of String, FileSharingPackageInfo)).Values
            If pkg Is Nothing OrElse FindRow(pkg.PackagePath) IsNot Nothing Then Continue For
            Dim i As Integer = Rows.Add(pkg.AppIcon, pkg.Name, pkg.Version, pkg.Account, IO.Path.GetExtension(pkg.PackagePath).TrimStart("."c).ToUpper(), pkg.PackagePath, "", "")
            Rows(i).Tag = pkg
            If installed IsNot Nothing AndAlso iPhoneDeviceHelper.CheckPackageIsInstalled(pkg, installed) Then
                SetState(Rows(i), InstallState.Succeed, 100, "")
            Else
                SetState(Rows(i), InstallState.Nomal, 0, "")
            End If
        Next
    End Sub

    Public Sub RemoveItemByPackageInfo(packages As List(Of Welmero.CoreFoundation.FileSharingPackageInfo))
        If IsDisposed Then Return
        If InvokeRequired Then
            Invoke(New Action(Of List(Of FileSharingPackageInfo))(AddressOf RemoveItemByPackageInfo), packages)
            Return
        End If
        Dim removed As Boolean = False
        For Each pkg As FileSharingPackageInfo In packages
            Dim row As DataGridViewRow = FindRow(pkg.PackagePath)
            If row Is Nothing Then Continue For
            Rows.Remove(row)
            removed = True
        Next
        If removed Then RaiseEvent DeleteItemCompleted(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Installs the packages onto the list's device, adding rows for those not shown.</summary>
    Public Sub StartToInstallApp(apps As List(Of Welmero.CoreFoundation.FileSharingPackageInfo))
        Dim dic As New Dictionary(Of String, FileSharingPackageInfo)
        For Each app As FileSharingPackageInfo In apps
            If app IsNot Nothing AndAlso Not dic.ContainsKey(app.PackagePath) Then dic.Add(app.PackagePath, app)
        Next
        AddItemToDatagridview(dic, True)
        If _installHelper Is Nothing Then
            For Each app As FileSharingPackageInfo In dic.Values
                SetState(FindRow(app.PackagePath), InstallState.NotFit, 0, "")
            Next
            Return
        End If
        _installHelper.StartToInstallApp(New List(Of FileSharingPackageInfo)(dic.Values))
    End Sub

    Public Function FindRow(packagePath As String) As DataGridViewRow
        For Each row As DataGridViewRow In Rows
            If CStr(row.Cells("colPath").Value) = packagePath Then Return row
        Next
        Return Nothing
    End Function

    Private Sub OnInstallStateChanged(sender As Object, e As EventArgs)
        Dim args As InstallStateChangedEventArgs = CType(e, InstallStateChangedEventArgs)
        If IsDisposed OrElse Not IsHandleCreated Then Return
        BeginInvoke(New Action(Sub() SetState(FindRow(args.Package.PackagePath), CType(args.State, InstallState), args.Progress, args.Message, args.Device)))
    End Sub

    ''' <summary>Shows an install state in a row: the state text (with the progress) and the button.</summary>
    Public Sub SetState(row As DataGridViewRow, state As InstallState, progress As Integer, message As String, Optional device As iPhoneDevice = Nothing)
        If row Is Nothing Then Return
        Dim lang As LanguageInterface = If(_language, New LanguageInterface())
        Dim deviceName As String = If(device IsNot Nothing, device.DeviceName, If(_Device IsNot Nothing, _Device.DeviceName, ""))
        Dim btn As tbDataGridViewButtonCellEX = CType(row.Cells("colButton"), tbDataGridViewButtonCellEX)
        Dim img As tbDataGridViewImageCellEX = CType(row.Cells("colImage"), tbDataGridViewImageCellEX)
        Dim stateText As String = ""
        btn.tbButtonState = ButtonState.Install
        btn.Enabled = True
        btn.Value = lang.InstallStatus
        img.tbImageStyle = Status.Complete
        Select Case state
            Case InstallState.Waiting
                stateText = lang.WaitingInstall
                btn.tbButtonState = ButtonState.CancelInstall
                img.tbImageStyle = Status.InstallWaiting
            Case InstallState.Transfering
                stateText = String.Format(lang.TransferingStatusValue, deviceName) & " " & progress & "%"
                btn.tbButtonState = ButtonState.CancelUpload
                btn.Value = "..."
                img.tbImageStyle = Status.Installing
            Case InstallState.Installing
                stateText = String.Format(lang.InstallingStatusValue, deviceName)
                btn.Enabled = False
                img.tbImageStyle = Status.Installing
            Case InstallState.Succeed
                stateText = String.Format(lang.FinishInstallStatusValue, deviceName)
                btn.Value = lang.InstalledSucceed
                btn.tbButtonState = ButtonState.InstallSucceed
                img.tbImageStyle = Status.InstallSucceed
            Case InstallState.UnSucceed
                stateText = If(message.Length > 0, message, lang.FailStatus)
                img.tbImageStyle = Status.InstallFailed
            Case InstallState.FileNotExist
                stateText = lang.FileNotExistMsgStr
                btn.Enabled = False
                btn.Value = lang.FileNotExistStatus
            Case InstallState.NotFit
                stateText = If(message.Length > 0, message, lang.NotFitInstall)
        End Select
        row.Cells("colState").Value = stateText
    End Sub

    Protected Overrides Sub OnCellContentClick(e As DataGridViewCellEventArgs)
        MyBase.OnCellContentClick(e)
        If e.RowIndex < 0 Then Return
        Dim row As DataGridViewRow = Rows(e.RowIndex)
        If Columns(e.ColumnIndex).Name = "colButton" Then
            Dim btn As tbDataGridViewButtonCellEX = CType(row.Cells("colButton"), tbDataGridViewButtonCellEX)
            If Not btn.Enabled Then Return
            Select Case btn.tbButtonState
                Case ButtonState.Install, ButtonState.InstallSucceed
                    StartToInstallApp(New List(Of FileSharingPackageInfo) From {CType(row.Tag, FileSharingPackageInfo)})
                Case ButtonState.CancelInstall
                    If _installHelper IsNot Nothing Then _installHelper.RemoveAbandonApp(CType(row.Tag, FileSharingPackageInfo))
                    SetState(row, InstallState.Nomal, 0, "")
                Case ButtonState.CancelUpload
                    If _installHelper IsNot Nothing Then _installHelper.UploadCancle()
            End Select
        ElseIf Columns(e.ColumnIndex).Name = "colDelete" Then
            RaiseEvent DeleteItem(Me, New List(Of DataGridViewRow) From {row})
        End If
    End Sub
End Class
