Namespace Welmero.Components
    ''' <summary>
    ''' The small window that tells of a finished download: the package's icon, name and size. It
    ''' closes itself after a few seconds or on a click.
    ''' </summary>
    Partial Public Class DownloadNotifyForm
        Inherits tbBaseGuiForm

        Friend picIcon As New System.Windows.Forms.PictureBox With {.Name = "picIcon", .Location = New System.Drawing.Point(10, 10), .Size = New System.Drawing.Size(48, 48), .SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom}
        Friend lblName As New System.Windows.Forms.Label With {.Name = "lblName", .Location = New System.Drawing.Point(68, 12), .Size = New System.Drawing.Size(200, 20)}
        Friend lblSize As New System.Windows.Forms.Label With {.Name = "lblSize", .Location = New System.Drawing.Point(68, 36), .Size = New System.Drawing.Size(200, 20)}
        Private WithEvents tmrClose As New System.Windows.Forms.Timer With {.Interval = 5000}

        Public Sub New(owner As System.Windows.Forms.Form, language As Welmero.CoreFoundation.LanguageInterface, name As String, size As String, icon As System.Drawing.Image)
            Me.Language = language
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.ClientSize = New System.Drawing.Size(280, 70)
            Me.Controls.AddRange(New System.Windows.Forms.Control() {picIcon, lblName, lblSize})
            For Each c As System.Windows.Forms.Control In Me.Controls
                AddHandler c.Click, Sub() Me.Close()
            Next
            refreshContent(name, size, icon)
        End Sub

        Public Sub New()
            Me.New(Nothing, Nothing, "", "", Nothing)
        End Sub

        ''' <summary>Shows another finished download and counts the seconds again.</summary>
        Public Sub refreshContent(name As String, size As String, icon As System.Drawing.Image)
            lblName.Text = name
            lblSize.Text = size
            picIcon.Image = icon
            tmrClose.Stop()
            tmrClose.Start()
        End Sub

        Private Sub tmrClose_Tick(sender As Object, e As EventArgs) Handles tmrClose.Tick
            tmrClose.Stop()
            Me.Close()
        End Sub
    End Class
End Namespace
