Imports System.IO
Imports Welmero.Components
Imports Welmero.CoreFoundation

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    ''' <summary>The ini section and key of the language chosen in the settings.</summary>
    Friend Const SysLanguageSectinKey As String = "Setting"
    Friend Const SysLanguageKey As String = "Language"

    ''' <summary>The text of the error that ended the start, written to the log by ExitAPP.</summary>
    Private [Error] As String

    Private Shared _mainForm As Form

    ''' <summary>Keeps the main window for the forms that open over it.</summary>
    Private Sub REFERENCEMainFormForWpfForm(ByVal frm As Form)
        _mainForm = frm
    End Sub

    ''' <summary>Empties the program's own temp folder of what the last run left there.</summary>
    Private Sub CleanFilterDir()
        If Not Directory.Exists(Folder.TempFolder) Then Return
        For Each f As String In Directory.GetFiles(Folder.TempFolder)
            Try
                File.Delete(f)
            Catch ex As Exception
                Common.LogException(ex)
            End Try
        Next
    End Sub

    ''' <summary>The recommend page's browser gets no pop-up windows or script errors.</summary>
    Private Sub InitFeaturesMenu()
        wbsRecommend.ScriptErrorsSuppressed = True
        wbsJailbreak.ScriptErrorsSuppressed = True
    End Sub

    ''' <summary>Brings the window to the front once it is set up.</summary>
    Private Sub ShowNewsSmoothly()
        Me.Opacity = 1
        Me.BringToFront()
    End Sub

    ''' <summary>Shows the column of tlpContent that holds the current page, and hides the others.</summary>
    Private Sub ToggleMainPanel(ByVal type As MainPanelType)
        Dim index As Integer
        Select Case m_state
            Case PageState.Soft : index = 1
            Case PageState.FileSharing : index = 2
            Case PageState.Jailbreak : index = 3
            Case PageState.Feature : index = 4
            Case Else : index = 0
        End Select
        tlpContent.SuspendLayout()
        For i As Integer = 0 To tlpContent.ColumnStyles.Count - 1
            tlpContent.ColumnStyles(i) = If(i = index, New ColumnStyle(SizeType.Percent, 100.0!), New ColumnStyle(SizeType.Absolute, 0.0!))
        Next
        tlpContent.ResumeLayout()
    End Sub

    ''' <summary>Ends the program after a failure it cannot go on from; the error goes to the log.</summary>
    Private Sub ExitAPP()
        If Not String.IsNullOrEmpty(Me.Error) Then Common.Log(Me.Error)
        Try
            If mNotifyIcon IsNot Nothing Then mNotifyIcon.Visible = False
        Catch
        End Try
        Environment.Exit(1)
    End Sub

    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal header As String, ByVal width As Integer, ByVal isVisible As Boolean, ByVal isAutoFill As Boolean, ByVal align As DataGridViewContentAlignment, ByVal resizable As DataGridViewTriState) As DataGridViewColumn
        Dim column As New DataGridViewCheckBoxColumn()
        SetColumn(column, name, header, width, isVisible, isAutoFill, align, resizable)
        Return column
    End Function

    Private Function CreateTextColumn(ByVal name As String, ByVal header As String, ByVal width As Integer, ByVal isVisible As Boolean, ByVal isAutoFill As Boolean, ByVal align As DataGridViewContentAlignment, ByVal resizable As DataGridViewTriState) As DataGridViewColumn
        Dim column As New DataGridViewTextBoxColumn()
        column.ReadOnly = True
        SetColumn(column, name, header, width, isVisible, isAutoFill, align, resizable)
        Return column
    End Function

    Private Shared Sub SetColumn(ByVal column As DataGridViewColumn, ByVal name As String, ByVal header As String, ByVal width As Integer, ByVal isVisible As Boolean, ByVal isAutoFill As Boolean, ByVal align As DataGridViewContentAlignment, ByVal resizable As DataGridViewTriState)
        column.Name = name
        column.HeaderText = header
        column.Width = width
        column.Visible = isVisible
        column.SortMode = DataGridViewColumnSortMode.NotSortable
        If isAutoFill Then column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        column.DefaultCellStyle.Alignment = align
        column.Resizable = resizable
    End Sub
End Class
