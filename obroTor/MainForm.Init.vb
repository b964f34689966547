' Sets up the main window when the base form asks for its controls. It shows a ProcForm, picks a
' UI culture from the config ini file, prepares folders and devices, and builds the
' downloaded-items grid. It then switches to the applications panel and handles a first
' command-line argument. Any exception in that setup stores the exception text in Error and calls
' ExitAPP, as do failures in the device-connect handler and the SandBox.dll copy on first show.
' Event wiring throughout removes each handler before adding it, so repeated calls leave one
' subscription per event.
Imports System.Threading
Imports System.IO
Imports Welmero.CoreFoundation
Imports Welmero.Components
Imports Welmero.Utilities
Imports Welmero.Properties
Imports Welmero.WinAPI
Imports System.ComponentModel

Partial Public Class MainForm
    Inherits tbBaseGuiForm

#Region "Control Defines"

#Region "Jailbreak"

#End Region

#End Region

#Region "Private Vars"

    ''' <summary>
    ''' Set True near the end of InitControls, after the panel switch and before command-line
    ''' handling, so it stays False if any earlier setup step throws.
    ''' </summary>
    Private InitFinished As Boolean

    ''' <summary>
    ''' Applied in InitControls only after folders and devices are initialised, replacing whatever
    ''' size the form had before.
    ''' </summary>
    Private _formSize As Size = New Size(1331, 646)

    ''' <summary>
    ''' Created in InitControls just before InitializeTempControls, which relies on it being
    ''' non-null to style it and add it to pnlDownload.
    ''' </summary>
    Private lstDownloaded As tbDataGridView

    Private Shared ReadOnly lock As Object = New Object

#End Region

#Region "Init"

    ''' <summary>
    ''' The order of steps matters: lstDownloaded must exist before InitializeTempControls, and
    ''' InitFinished is set only once every earlier step has returned.
    ''' </summary>
    Protected Overrides Sub InitControls()
        MyBase.InitControls()

        Try
            Dim p As New ProcForm(Me)
            p.Show()
            Me.mNotifyIcon.Icon = My.Resources.notifyicon
            REFERENCEMainFormForWpfForm(Me)

            Dim culture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
            ' An empty ini value keeps the current culture, and a name the CultureInfo constructor
            ' rejects is swallowed, also leaving the current culture in place.
            Dim cultureName As String = IniClass.GetIniSectionKey(SysLanguageSectinKey, SysLanguageKey, Folder.ConfigIniFile)
            If cultureName.Length > 0 Then
                Try
                    culture = New System.Globalization.CultureInfo(cultureName)
                Catch ex As Exception
                End Try

            End If


            Me.Language = New LanguageInterface(ResManager.Language, culture)

            CleanFilterDir()

            Folder.CheckFolder()
            InitSoftAndDevices()

            Me.Size = _formSize

            lstDownloaded = New tbDataGridView()
            InitializeTempControls()
            InitDownloadManager()

            InitFeaturesMenu()

            ShowNewsSmoothly()

            Me.rbtnDownload.Checked = True
            Me.ToggleMainPanel(MainPanelType.Applications)

            InitFinished = True

            ' Only the first argument is used, trimmed, and it is processed after InitFinished is
            ' already True.
            If (My.Application.CommandLineArgs.Count > 0) Then
                ProcessAutoInstallArgs(My.Application.CommandLineArgs(0).Trim(), False, False, True)
            End If

        Catch exx As Exception
            ' ToString keeps the exception type, message and stack trace before the application
            ' exits.
            Me.Error = exx.ToString()
            ExitAPP()
        End Try

    End Sub

    Private Sub DeviceManager_Connect(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Removing before adding keeps exactly one subscription even if this handler runs more
            ' than once.
            RemoveHandler _deviceManager.ConnectionChanged, AddressOf OnDeviceConnectionChanged
            AddHandler _deviceManager.ConnectionChanged, AddressOf OnDeviceConnectionChanged
            If _deviceManager IsNot Nothing Then
                _deviceManager.StartListen()
            End If
            ' The send timer starts only if listening began without an exception.
            tmrSendData.Enabled = True

        Catch ex As Exception
            ExitAPP()
        End Try
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)

        MyBase.OnShown(e)
        ' When the ini setting is off, nothing after the base OnShown runs.
        If Not IniSetting.GetOpenPkgInstaller() Then
            Exit Sub
        End If
        If Not IsWinxp(Me) Then
            Try
                ' A missing source DLL is skipped silently, while an exception during the copy
                ' exits the application.
                Dim dll As String = Path.Combine(ApplicationBase.Directory, "SandBox.dll")
                If File.Exists(dll) Then FileSystem.FileCopy(dll, Path.Combine(Application.StartupPath, "SandBox.dll"))

            Catch ex As System.Exception
                ExitAPP()
            End Try

        End If
    End Sub

#End Region

#Region "Control InitRegion"

    Private Sub InitializeTempControls()

        Dim headerStyle As New DataGridViewCellStyle()
        Dim sys_BackColor As DictionaryEntry
        ' Exact string comparison: "0xF0F0F0" selects the first entry of Config.BgColors, and any
        ' other value, including different letter case, selects the second.
        If Setting.GetBackColor = "0xF0F0F0" Then
            sys_BackColor = Config.BgColors(0)
        Else
            sys_BackColor = Config.BgColors(1)
        End If

        headerStyle.BackColor = CType(sys_BackColor.Value, System.Drawing.Color)
        headerStyle.Font = GuiHelper.CreateFont("Arial", 9.0!, FontStyle.Regular)
        headerStyle.ForeColor = SystemColors.ControlText


        Dim titleStyle As DataGridViewCellStyle = New DataGridViewCellStyle()
        titleStyle.BackColor = Color.White
        titleStyle.Font = GuiHelper.CreateFont("Arial", 9.0!, FontStyle.Regular)
        titleStyle.ForeColor = Color.FromArgb(137, 137, 137)

        Dim appNameColumn As tbDataGridViewTextBoxColumn = New tbDataGridViewTextBoxColumn(DataType.String, "appNameColumn", "", 160, True, False, DataGridViewContentAlignment.MiddleLeft, False, DataGridViewTriState.[False], SortOrder.None, Nothing)
        appNameColumn.DefaultCellStyle = headerStyle
        appNameColumn.tbTitleStyle = titleStyle

        ' SuspendLayout and ResumeLayout bracket the rebuild so the grid lays out once, and
        ' Columns.Clear makes a repeated call start from no columns.
        With lstDownloaded
            .SuspendLayout()
            .tbMouseHoverResponse = True
            .RowTemplate.Height = 50
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .RowHeadersVisible = False
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(243, 243, 243)
            .ScrollBars = ScrollBars.Vertical
            .Columns.Clear()

            ' Columns are added in a fixed order: checkbox, name, info, action button, more
            ' button, error message, with widths 60+160+220+80+40+100 = 660 pixels.
            .Columns.Add(CreateCheckBoxColumn("appCheckBoxColumn", "", 60, True, False, DataGridViewContentAlignment.MiddleCenter, DataGridViewTriState.[False]))
            .Columns.Add(appNameColumn)

            .Columns.Add(CreateTextColumn("appInfo", "", 220, True, False, DataGridViewContentAlignment.MiddleLeft, DataGridViewTriState.[False]))

            .Columns.Add(CreateButtonColumn("appActon", "", 80, True, False, DataGridViewContentAlignment.MiddleLeft, DataGridViewTriState.[False]))
            .Columns.Add(CreateButtonColumn("appMore", "", 40, True, False, DataGridViewContentAlignment.MiddleLeft, DataGridViewTriState.[False]))

            .Columns.Add(New tbDataGridViewTextBoxColumn(DataType.String, "appErrorMsgColumn", "", 100, True, True, DataGridViewContentAlignment.MiddleLeft, False, DataGridViewTriState.NotSet, SortOrder.None, Nothing))

            .ColumnHeadersVisible = False

            .ContextMenuStrip = menuDownload

            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(216, 233, 255)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ResumeLayout()

            Me.pnlDownload.Controls.Add(lstDownloaded)

            ' Each New delegate points at the same method on the same form, so RemoveHandler
            ' matches any earlier subscription and a second call does not double the handlers.
            RemoveHandler lstDownloaded.CellDoubleClick, New DataGridViewCellEventHandler(AddressOf lstDownloaded_CellDoubleClick)
            AddHandler lstDownloaded.CellDoubleClick, New DataGridViewCellEventHandler(AddressOf lstDownloaded_CellDoubleClick)
            RemoveHandler lstDownloaded.CellContentClick, New DataGridViewCellEventHandler(AddressOf lstDownloaded_CellContentClick)
            AddHandler lstDownloaded.CellContentClick, New DataGridViewCellEventHandler(AddressOf lstDownloaded_CellContentClick)
            RemoveHandler lstDownloaded.MouseMove, New MouseEventHandler(AddressOf lstDownloaded_MouseMove)
            AddHandler lstDownloaded.MouseMove, New MouseEventHandler(AddressOf lstDownloaded_MouseMove)
        End With

    End Sub

#End Region

#Region "App Package Manager Events"


    Private Sub InitializePackageReader()

        ' Each call replaces _PackageReader with a new reader, and the remove-then-add pairs below
        ' act on that new instance.
        _PackageReader = New ApplePackageReader()

        ' Reload progress and completion go to the file-sharing handlers, while single additions
        ' and removals go to the package handlers.
        RemoveHandler _PackageReader.PackageReload, AddressOf OnFileSharingProgress
        AddHandler _PackageReader.PackageReload, AddressOf OnFileSharingProgress

        RemoveHandler _PackageReader.PackageReloadCompleted, AddressOf OnFileSharingComplete
        AddHandler _PackageReader.PackageReloadCompleted, AddressOf OnFileSharingComplete

        RemoveHandler _PackageReader.PackageAdd, AddressOf OnPackageAdd
        AddHandler _PackageReader.PackageAdd, AddressOf OnPackageAdd

        RemoveHandler _PackageReader.PackageRemoved, AddressOf OnPackageRemoved
        AddHandler _PackageReader.PackageRemoved, AddressOf OnPackageRemoved

        ' When the new reader reports it is not loaded, it loads the packages.
        If (_PackageReader.IsLoaded = False) Then
            _PackageReader.Load()
        End If

    End Sub
#End Region

End Class
