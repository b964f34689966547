' Prepares the form for the connected device, or closes it when no connected device is available,
' then begins loading file-sharing content in the background.
Partial Class frmFile
	Inherits obroTor.frmFileBase

    Private Sub InitDevice()
        Try
            ' A missing or disconnected device closes the form before any setup runs.
            If mDevice Is Nothing Then
                Me.Close()
                Return
            End If

            If Not mDevice.IsConnected Then
                Me.Close()
                Return
            End If

            miTunesFileSharingAfc = mDevice.GetAfcByFileSharing()
            ' The existing folder value is the format template, with the device identifier filling
            ' it.
            mTempFolder = String.Format(mTempFolder, mDevice.Identifier)
            Welmero.CoreFoundation.Folder.CheckFolder(mTempFolder)
            Me.InitFileView()
            InitContextMenus()

            Me.InitTitleBar()
            Me.lblTitle.Text = mDeviceHelper.GetDeviceShortName(mDevice.DeviceName, Me.lblTitle.Font)
            btnFileSharing.tbIconImage = mDeviceHelper.GetDeviceIcon(mDevice)

            LoadFileSharingApps()
            ' The loading state is shown before the background load begins.
            Me.SetLoadingState(True)
            StartLoadThread()
        Catch ex As Exception
            ' Errors are only logged, so the form stays open with setup incomplete.
            Common.LogException(ex.ToString())
        End Try
    End Sub
End Class
