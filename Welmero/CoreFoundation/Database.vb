Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' Local tables kept as DataTables saved as XML in the data folder: InstallTask holds the installs
    ''' asked for and not yet finished (package path, app identifier, device identifier).
    ''' </summary>
    Partial Public Class Database
        Private Shared ReadOnly _lock As New Object()
        Private Shared _installTask As DataTable

        ''' <summary>The program's data folder (where the ini file lies).</summary>
        Friend Shared Function DataFolder() As String
            Folder.CheckFolder(Folder.ObroTorFolder)
            Return Folder.ObroTorFolder
        End Function

        ''' <summary>Loads the table from its XML file, or makes it with the given columns.</summary>
        Friend Shared Function LoadTable(name As String, ParamArray columns() As String) As DataTable
            Dim file As String = System.IO.Path.Combine(DataFolder(), name & ".xml")
            Dim table As New DataTable(name)
            For Each c As String In columns
                table.Columns.Add(c, GetType(String))
            Next
            Try
                If System.IO.File.Exists(file) Then table.ReadXml(file)
            Catch ex As Exception
                table.Clear()
            End Try
            Return table
        End Function

        Friend Shared Sub SaveTable(table As DataTable)
            table.WriteXml(System.IO.Path.Combine(DataFolder(), table.TableName & ".xml"), XmlWriteMode.WriteSchema)
        End Sub

        Private Shared Function InstallTask() As DataTable
            If _installTask Is Nothing Then _installTask = LoadTable("InstallTask", "FilePath", "Identifier", "PhoneIdentifier")
            Return _installTask
        End Function

        Public Shared Sub Add_InstallTask(filePath As String, identifier As String, phoneIdentifier As String)
            SyncLock _lock
                Dim t As DataTable = InstallTask()
                If Not Get_InstallTask_PhoneIdentifier_ByFilePath(filePath).Contains(phoneIdentifier) Then
                    t.Rows.Add(filePath, identifier, phoneIdentifier)
                    SaveTable(t)
                End If
            End SyncLock
        End Sub

        Public Shared Function Get_InstallTask_PhoneIdentifier_ByFilePath(filePath As String) As List(Of String)
            Dim list As New List(Of String)
            SyncLock _lock
                For Each row As DataRow In InstallTask().Rows
                    If CStr(row("FilePath")) = filePath Then list.Add(CStr(row("PhoneIdentifier")))
                Next
            End SyncLock
            Return list
        End Function

        Public Shared Sub Delete_InstallTask(identifier As String, phoneIdentifier As String)
            SyncLock _lock
                Dim t As DataTable = InstallTask()
                For Each row As DataRow In t.Select()
                    If CStr(row("Identifier")) = identifier AndAlso CStr(row("PhoneIdentifier")) = phoneIdentifier Then row.Delete()
                Next
                t.AcceptChanges()
                SaveTable(t)
            End SyncLock
        End Sub
    End Class
End Namespace
