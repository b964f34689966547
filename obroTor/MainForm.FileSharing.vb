Imports Welmero.Components
Imports Welmero.CoreFoundation

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    ''' <summary>Shows the file-sharing page with a device's window (True) or with the no-device note (False).</summary>
    Private Sub ShowFileSharing(ByVal hasDevice As Boolean)
        lblFileSharingNoDevice.Visible = Not hasDevice
        picUsb.Visible = Not hasDevice
        picConnect.Visible = Not hasDevice
        If Not hasDevice Then
            lblFileSharingNoDevice.BringToFront()
            For Each frm As frmFile In m_DeviceFiles.Values
                frm.Hide()
            Next
        End If
    End Sub

    ''' <summary>Shows a device's file-sharing window (made on the file-sharing page) filling the page, in front of the others.</summary>
    Private Sub ShowForm(ByVal frm As Form)
        frm.Dock = DockStyle.Fill
        For Each other As frmFile In m_DeviceFiles.Values
            If other IsNot frm Then other.Hide()
        Next
        frm.Show()
        frm.BringToFront()
    End Sub
End Class
