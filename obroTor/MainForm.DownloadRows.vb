' Manages the rows of the download grid: finding a row by its file path, deleting chosen rows once
' the user confirms, formatting seconds as a time string, and setting a row's cells to match an
' install state or a download status. Each row carries its MultiThreadDownloadItem in its Tag, and
' cells are found by the column names m_cButton, m_cImageStyle, m_cStatus and m_cDevice. Deletion
' goes through the shared _DownManage object, while the two state setters only change cell
' properties. Callers pass in the row, and for installs also the button cell, that they want
' updated.
Imports Welmero.CoreFoundation
Imports Welmero.Device
Imports System.IO
Imports System.Runtime.InteropServices
Imports Welmero.Utility
Imports Welmero.Components

Partial Public Class MainForm
    Inherits tbBaseGuiForm

    ''' <summary>
    ''' Grid with one row per download; the methods here cast each row's Tag to
    ''' MultiThreadDownloadItem.
    ''' </summary>
    Private dgvDownload As Welmero.Components.tbDataGridView

    ''' <summary>
    ''' Scans rows in grid order and returns the first whose item path equals filePath after both
    ''' are lower-cased, so "C:\A.ipa" matches "c:\a.ipa"; returns Nothing when no row matches or
    ''' the grid is empty.
    ''' </summary>
    Private Function GetDownloadRowByFilePath(ByVal filePath As String) As DataGridViewRow
        For Each row As DataGridViewRow In Me.dgvDownload.Rows
            Dim item As MultiThreadDownloadItem = CType(row.Tag, MultiThreadDownloadItem)
            If item.ItemInfo.FilePath.ToLower = filePath.ToLower Then
                Return row
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Asks once for the whole list, then removes each row's item through _DownManage; the grid
    ''' rows themselves are not removed here. showDeleteFile is passed to the dialog, and the
    ''' dialog's IsDeleteFile answer decides whether files are also removed from disk.
    ''' </summary>
    Private Sub DeleteDownloadRows(ByVal lstRows As List(Of DataGridViewRow), ByVal showDeleteFile As Boolean)
        Dim Count As Integer = lstRows.Count
        ' An empty list returns before any dialog is shown.
        If Count = 0 Then
            Return
        End If
        ' One row uses the single-item message; more rows fill the count into the format string,
        ' so 3 rows gives DeleteDownloadCountMsgStr with its placeholder set to 3.
        Dim Msg As String = IIf(Count = 1, Language.DeleteSingleMsgStr, String.Format(Language.DeleteDownloadCountMsgStr, Count))
        Dim msgForm As New MessageForm(Language, MessageInfoType.DeleteDownload, Msg, showDeleteFile)
        msgForm.ShowDialog(Me)
        ' Any result other than OK leaves every item in place; the dialog is still disposed below.
        If msgForm.MessageInfoResult = MessageInfoResult.OK Then
            Dim deleteFile As Boolean = msgForm.IsDeleteFile
            For Each row As DataGridViewRow In lstRows
                Dim item As MultiThreadDownloadItem = CType(row.Tag, MultiThreadDownloadItem)
                Dim imageCell As tbDataGridViewImageCellEX = CType(row.Cells("m_cImageStyle"), tbDataGridViewImageCellEX)
                ' Only rows whose image style is Complete have their file deleted; rows that are
                ' downloading, paused, waiting or failed are only removed from the manager, even
                ' when the user chose to delete files.
                If deleteFile AndAlso imageCell.tbImageStyle = Status.Complete Then
                    ' File.Delete sits in the same Try as the manager delete, so if it throws,
                    ' that row stays in the manager, the error is logged and the loop goes on to
                    ' the next row.
                    Try
                        If File.Exists(item.ItemInfo.FilePath) Then File.Delete(item.ItemInfo.FilePath)
                        _DownManage.Delete(item)
                    Catch ex As Exception
                        Common.LogException(ex.ToString())
                    End Try
                Else
                    _DownManage.Delete(item)
                End If
            Next
        End If
        ' ShowDialog does not dispose the form on close, which is why IsDeleteFile and the result
        ' can still be read above before this call.
        msgForm.Dispose()
    End Sub

    ''' <summary>
    ''' Splits whole seconds with integer division. For 3725: Hour = 3725 \ 3600 = 1, Minute = (3725
    ''' - 3600) \ 60 = 2, Second = 3725 - 3600 - 120 = 5, giving 1 &amp; HourString &amp; "02" &amp;
    ''' MinuteString &amp; "05".
    ''' </summary>
    Private Function FormatTimeString(ByVal totalSeconds As Integer) As String
        Dim m_Result As String = String.Empty
        Dim Hour As Integer
        Dim Minute As Integer
        Dim Second As Integer
        Hour = totalSeconds \ 3600
        Minute = (totalSeconds - Hour * 3600) \ 60
        Second = totalSeconds - Hour * 3600 - Minute * 60
        ' Zero hours use ZeroHourString instead of a number; hours are neither padded nor capped,
        ' so 90000 seconds gives 25 hours.
        If Hour > 0 Then
            m_Result &= Hour & Language.HourString
        Else
            m_Result &= Language.ZeroHourString
        End If
        ' Minutes and seconds are always padded to two digits, so 65 seconds shows minute "01" and
        ' second "05".
        m_Result &= Minute.ToString().PadLeft(2, "0"c) & Language.MinuteString & Second.ToString().PadLeft(2, "0"c)
        Return m_Result
    End Function

    ''' <summary>
    ''' Maps an InstallState onto the button cell's text, enabled flag and button state, and onto
    ''' the row's status cell. The device name used in the status texts comes from the Tag of the
    ''' row's m_cDevice cell and stays empty when there is no row or no device there.
    ''' </summary>
    Private Sub SetInstallState(ByVal state As InstallState, ByVal btnCell As tbDataGridViewButtonCellEX, _
        Optional ByVal row As DataGridViewRow = Nothing, Optional ByVal message As String = "")
        Dim device As iPhoneDevice = Nothing
        Dim deviceName As String

        If row IsNot Nothing Then
            device = CType(row.Cells("m_cDevice").Tag, iPhoneDevice)
        End If
        deviceName = ""
        If device IsNot Nothing Then
            deviceName = device.DeviceName
        End If

        ' Only FileNotExist and NotFit check row for Nothing; every other state reads cells from
        ' row and so needs one.
        Select Case state
            Case InstallState.FileNotExist
                If row IsNot Nothing Then
                    btnCell.Enabled = False
                    btnCell.Value = Language.FileNotExistStatus
                    btnCell.tbButtonState = ButtonState.Install
                    Dim statusCell As Welmero.Components.tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), Welmero.Components.tbDataGridViewStatusCell)
                    statusCell.tbText = Language.FileNotExistMsgStr
                    statusCell.tbStatus = Status.InstallNormal
                    ' The states that end an install attempt (file missing, success, failure,
                    ' Nomal, NotFit) clear the m_cButton Tag; RestoreContainer, Waiting,
                    ' Installing, UnZipping and Transfering leave it unchanged.
                    row.Cells("m_cButton").Tag = Nothing
                End If

            Case InstallState.RestoreContainer
                ' RestoreContainer and UnZipping both disable the button and set the status to
                ' Installing, but change neither the status text nor the Tag.
                btnCell.Value = Language.RestoreContainerStatus
                btnCell.tbButtonState = ButtonState.Install
                btnCell.Enabled = False
                Dim statusCell As Welmero.Components.tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), Welmero.Components.tbDataGridViewStatusCell)
                statusCell.tbStatus = Status.Installing

            Case InstallState.Succeed
                btnCell.Value = Language.InstalledSucceed
                btnCell.tbButtonState = ButtonState.Install
                btnCell.Enabled = True
                Dim statusCell As Welmero.Components.tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), Welmero.Components.tbDataGridViewStatusCell)
                statusCell.tbStatus = Status.InstallSucceed
                statusCell.tbText = String.Format(Language.FinishInstallStatusValue, deviceName)
                row.Cells("m_cButton").Tag = Nothing

            Case InstallState.Waiting
                btnCell.Enabled = True
                btnCell.Value = Language.WaitingInstall
                ' Waiting is the only state whose button offers CancelInstall, and it stays
                ' enabled so the wait can be cancelled.
                btnCell.tbButtonState = ButtonState.CancelInstall
                Dim statusCell As Welmero.Components.tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), Welmero.Components.tbDataGridViewStatusCell)
                statusCell.tbStatus = Status.InstallWaiting

            Case InstallState.Installing
                btnCell.Value = Language.InstallingStatus
                btnCell.tbButtonState = ButtonState.Install
                btnCell.Enabled = False
                Dim statusCell As Welmero.Components.tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), Welmero.Components.tbDataGridViewStatusCell)
                statusCell.tbStatus = Status.Installing
                statusCell.tbText = String.Format(Language.InstallingStatusValue, deviceName)

            Case InstallState.UnSucceed
                Dim statusCell As Welmero.Components.tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), Welmero.Components.tbDataGridViewStatusCell)
                ' The status text is set to message whatever its length, so an empty message
                ' leaves the status text empty.
                If message.Length > 0 Then
                    statusCell.tbText = message
                Else
                    statusCell.tbText = message
                End If
                statusCell.tbStatus = Status.InstallFailed
                btnCell.Enabled = True
                btnCell.tbButtonState = ButtonState.Install
                btnCell.Value = Language.InstallStatus
                row.Cells("m_cButton").Tag = Nothing

            ' Nomal returns the row to its downloaded, ready-to-install look: status Complete with
            ' the download-complete text and an enabled install button.
            Case InstallState.Nomal
                btnCell.Enabled = True
                btnCell.Value = Language.InstallStatus
                btnCell.tbButtonState = ButtonState.Install
                Dim statusCell As Welmero.Components.tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), Welmero.Components.tbDataGridViewStatusCell)
                statusCell.tbStatus = Status.Complete
                statusCell.tbText = Language.DownloadCompleteStatus
                row.Cells("m_cButton").Tag = Nothing

            Case InstallState.NotFit
                If row IsNot Nothing Then
                    btnCell.Enabled = True
                    btnCell.Value = Language.NotFitInstall
                    btnCell.tbButtonState = ButtonState.Install
                    Dim statusCell As Welmero.Components.tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), Welmero.Components.tbDataGridViewStatusCell)
                    statusCell.tbText = message
                    statusCell.tbStatus = Status.InstallNormal
                    row.Cells("m_cButton").Tag = Nothing
                End If

            Case InstallState.UnZipping
                btnCell.Value = Language.UnZipping
                btnCell.tbButtonState = ButtonState.Install
                btnCell.Enabled = False
                Dim statusCell As Welmero.Components.tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), Welmero.Components.tbDataGridViewStatusCell)
                statusCell.tbStatus = Status.Installing

            Case InstallState.Transfering
                btnCell.Value = "..."
                ' Transfering keeps the button enabled with CancelUpload and shows "..." as its
                ' text while the device name goes into the status text.
                btnCell.tbButtonState = ButtonState.CancelUpload
                btnCell.Enabled = True
                Dim statusCell As Welmero.Components.tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), Welmero.Components.tbDataGridViewStatusCell)
                statusCell.tbStatus = Status.Installing
                statusCell.tbText = String.Format(Language.TransferingStatusValue, deviceName)

        End Select

        ' Lets the form process pending messages so the changed cells repaint before the caller
        ' continues.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Applies a download Status to a row: the image cell takes the same status, and the button and
    ''' status cells get a matching state and text. progress, speed and leftTime only reach the
    ''' status cell for Download, Pause and DownloadWaiting; -1 and empty strings are their
    ''' defaults.
    ''' </summary>
    Private Sub SetDownloadRowStatus(ByVal row As DataGridViewRow, ByVal newStatus As Status, _
       Optional ByVal progress As Integer = -1, Optional ByVal speed As String = "", Optional ByVal leftTime As String = "", Optional ByVal text As String = "")

        Dim btnCell As tbDataGridViewButtonCellEX = CType(row.Cells("m_cButton"), tbDataGridViewButtonCellEX)
        Dim imageCell As tbDataGridViewImageCellEX = CType(row.Cells("m_cImageStyle"), tbDataGridViewImageCellEX)
        Dim statusCell As tbDataGridViewStatusCell = CType(row.Cells("m_cStatus"), tbDataGridViewStatusCell)
        If btnCell Is Nothing Then
            Return
        End If

        ' Set before the Select, so a Status with no Case below still changes the status cell
        ' while the image and button keep their old values.
        statusCell.tbStatus = newStatus
        Select Case newStatus
            Case Status.Download
                imageCell.tbImageStyle = Status.Download
                btnCell.tbButtonState = ButtonState.Pause
                btnCell.Value = Language.DownloadStartStatus
                ' Clears any earlier text, such as the failure text set in the Fail case, while
                ' progress, speed and left time take the passed values.
                statusCell.tbText = ""
                statusCell.tbProgressValue = progress
                statusCell.tbSpeed = speed
                statusCell.tbLeftTime = leftTime

            Case Status.Pause
                imageCell.tbImageStyle = Status.Pause
                btnCell.tbButtonState = ButtonState.Start
                btnCell.Value = Language.RestoredDownloadStatusValue
                statusCell.tbText = ""
                statusCell.tbProgressValue = progress
                statusCell.tbSpeed = speed
                statusCell.tbLeftTime = leftTime

            ' Fail writes no progress, speed or left time, so the status cell keeps the last ones,
            ' and the button offers ReStart.
            Case Status.Fail
                imageCell.tbImageStyle = Status.Fail
                btnCell.tbButtonState = ButtonState.ReStart
                btnCell.Value = Language.FailStatus
                statusCell.tbText = Language.TotalLengthUnknow

            Case Status.DownloadWaiting
                ' A waiting download keeps a Pause button like an active one and shows the waiting
                ' text along with the passed progress values.
                imageCell.tbImageStyle = Status.DownloadWaiting
                btnCell.tbButtonState = ButtonState.Pause
                btnCell.Value = Language.PauseStatus
                statusCell.tbProgressValue = progress
                statusCell.tbSpeed = speed
                statusCell.tbLeftTime = leftTime
                statusCell.tbText = Language.DownloadWaitingStatusValue

            Case Status.Complete
                imageCell.tbImageStyle = Status.Complete
                btnCell.tbButtonState = ButtonState.Install
                btnCell.Value = Language.InstallStatusValue
                ' A non-empty text replaces the completion text and disables the button; otherwise
                ' the text turns green (RGB 34, 164, 12) and the button's enabled flag is left as
                ' it was.
                If text.Length > 0 Then
                    statusCell.tbText = text
                    btnCell.Enabled = False
                Else
                    statusCell.tbTextColor = Color.FromArgb(34, 164, 12)
                    statusCell.tbText = Language.DownloadCompleteStatus
                End If

        End Select
    End Sub

    End Class
