Partial Public Class MainForm

    Private Sub btnSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSet.Click, menuItemSet.Click
        Me.ShowSetForm()
    End Sub

    ''' <summary>
    ''' Opens the settings dialog over the main window. After Save, the download manager takes the
    ''' new task count and the package reader the new download folder at once; new tasks read the
    ''' folder through IniSettingCommon.GetDownloadSoftFolder.
    ''' </summary>
    Private Sub ShowSetForm()
        Dim oldFolder As String = IniSettingCommon.GetDownloadSoftFolder()
        Using frm As New SetForm()
            frm.Language = Me.Language
            If frm.ShowDialog(Me) <> DialogResult.OK Then
                Return
            End If
        End Using

        If _DownManage IsNot Nothing Then
            _DownManage.MaxDownloadCount = GetMaxDownloadCount()
        End If
        Dim newFolder As String = IniSettingCommon.GetDownloadSoftFolder()
        If _PackageReader IsNot Nothing AndAlso Not String.Equals(oldFolder, newFolder, StringComparison.OrdinalIgnoreCase) Then
            _PackageReader.AddNewFolders(New List(Of String) From {newFolder})
        End If
    End Sub

End Class
