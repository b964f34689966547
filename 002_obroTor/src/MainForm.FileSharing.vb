Imports Welmero.Components
Imports Welmero.CoreFoundation

Partial Public Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    ''' <summary>Shows the file-sharing page with a device's window (True) or with the no-device note (False).</summary>
    Private Sub ShowFileSharing(ByVal b As Boolean)
        ' frmFile windows are made MDI children of the main window before ShowForm places them on the page.
        Me.IsMdiContainer = True
        lblFileSharingNoDevice.Visible = Not b
        picUsb.Visible = Not b
        picConnect.Visible = Not b
        If Not b Then
            lblFileSharingNoDevice.BringToFront()
            For Each frm As frmFile In m_DeviceFiles.Values
                frm.Hide()
            Next
        End If
    End Sub

    ''' <summary>Places a device's file-sharing window on the file-sharing page, in front of the others.</summary>
    Private Sub ShowForm(ByVal frm As Form)
        If frm.Parent IsNot pnlFileSharing Then
            frm.MdiParent = Nothing
            frm.TopLevel = False
            frm.FormBorderStyle = FormBorderStyle.None
            frm.Dock = DockStyle.Fill
            pnlFileSharing.Controls.Add(frm)
        End If
        For Each other As frmFile In m_DeviceFiles.Values
            If other IsNot frm Then other.Hide()
        Next
        frm.Show()
        frm.BringToFront()
    End Sub
End Class
