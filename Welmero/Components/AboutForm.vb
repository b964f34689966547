Namespace Welmero.Components
    ''' <summary>The plainest About dialog: the program's name and version.</summary>
    Partial Public Class AboutForm
        Inherits tbBaseGuiForm

        Friend WithEvents lblName As Label
        Friend WithEvents lblVersion As Label
        Friend WithEvents btnOK As Button

        Public Sub New()
            ' The entry assembly is the program (obroTor.exe); its name and version are those of
            ' My.Application.Info.
            Dim asm As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetCallingAssembly())
            Dim info As New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(asm)
            Me.Text = "About " & info.Title
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(300, 120)
            lblName = New Label With {.Text = info.ProductName, .Location = New Point(16, 16), .AutoSize = True, .Font = New Font(Me.Font.FontFamily, 11.0F, FontStyle.Bold)}
            lblVersion = New Label With {.Text = "Version " & info.Version.ToString(), .Location = New Point(16, 46), .AutoSize = True}
            btnOK = New Button With {.Text = "OK", .Location = New Point(204, 82), .Size = New Size(80, 26), .DialogResult = DialogResult.OK}
            Me.Controls.AddRange(New Control() {lblName, lblVersion, btnOK})
            Me.AcceptButton = btnOK
            Me.CancelButton = btnOK
        End Sub
    End Class
End Namespace
