Imports System.IO
Namespace Welmero.Components
    ''' <summary>
    ''' Offers a downloaded update: shows the new version and the files of the unpacked package;
    ''' "Update now" puts them in place of the program's files (LiveUpdateHelper), "Later" keeps the
    ''' package for the next check.
    ''' </summary>
    Partial Public Class LiveUpdateForm
        Inherits tbBaseGuiForm

        Private ReadOnly m_exePath As String
        Private ReadOnly m_frameFolder As String
        Private ReadOnly m_upFolder As String

        Friend WithEvents lblVersion As Label
        Friend WithEvents lstFiles As ListBox
        Friend WithEvents btnUpdate As Button
        Friend WithEvents btnLater As Button

        Public Sub New(exePath As String, version As String, liveUpdatePath As String, frameFolder As String, upFolder As String, language As Welmero.CoreFoundation.LanguageInterface)
            Me.New()
            Me.Language = language
            m_exePath = exePath
            m_frameFolder = frameFolder
            m_upFolder = upFolder
            lblVersion.Text = GetText("A new version is ready:") & " " & version
            Me.Text = GetText("Update")
            btnUpdate.Text = GetText("Update now")
            btnLater.Text = GetText("Later")
            If Directory.Exists(upFolder) Then
                For Each f In Directory.GetFiles(upFolder, "*", SearchOption.AllDirectories)
                    lstFiles.Items.Add(f.Substring(upFolder.TrimEnd(Path.DirectorySeparatorChar).Length + 1))
                Next
            End If
        End Sub

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ClientSize = New Size(380, 240)
            lblVersion = New Label With {.Location = New Point(16, 14), .AutoSize = True}
            lstFiles = New ListBox With {.Location = New Point(16, 40), .Size = New Size(348, 140)}
            btnUpdate = New Button With {.Location = New Point(168, 198), .Size = New Size(100, 28)}
            btnLater = New Button With {.Location = New Point(276, 198), .Size = New Size(88, 28), .DialogResult = DialogResult.Cancel}
            Me.Controls.AddRange(New Control() {lblVersion, lstFiles, btnUpdate, btnLater})
            Me.CancelButton = btnLater
        End Sub

        Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
            Try
                Welmero.CoreFoundation.LiveUpdateHelper.StartLiveUpdateExe(m_frameFolder, m_upFolder, m_exePath, "")
                MessageBox.Show(Me, GetText("The update is in place; it takes effect at the next start."), Me.Text)
                Me.DialogResult = DialogResult.OK
            Catch ex As Exception
                Welmero.CoreFoundation.Common.LogException(ex.ToString())
                MessageBox.Show(Me, ex.Message, Me.Text)
            End Try
        End Sub

        Private Function GetText(key As String) As String
            Return Welmero.CoreFoundation.LanguageInterface.GetText(Me.Language, key, key)
        End Function
    End Class
End Namespace
