Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' The apps installed onto devices (a DataTable saved as XML in the data folder), with a mark for
    ''' the records already reported.
    ''' </summary>
    Partial Public Class SoftInstallDB
        Private Shared _instance As SoftInstallDB
        Private ReadOnly _table As DataTable = Database.LoadTable("SoftInstall", "Identifier", "Name", "Version", "PhoneIdentifier", "InstallTime", "Uploaded")

        Public Shared Function GetInstance() As SoftInstallDB
            If _instance Is Nothing Then _instance = New SoftInstallDB()
            Return _instance
        End Function

        Public Sub AddSoftInfo(info As PackageInfo, phoneIdentifier As String)
            SyncLock _table
                _table.Rows.Add(info.Identifier, info.Name, info.Version, phoneIdentifier, DateTime.Now.ToString("s"), "0")
                SaveDataTable()
            End SyncLock
        End Sub

        ''' <summary>The records not yet reported.</summary>
        Public Function GetAllSoftInfo() As Object()
            SyncLock _table
                Return (From row As DataRow In _table.Rows Where CStr(row("Uploaded")) = "0").ToArray()
            End SyncLock
        End Function

        Public Sub UpdateUploadedSoftInfo(arr As Object())
            SyncLock _table
                For Each row As DataRow In arr
                    row("Uploaded") = "1"
                Next
                SaveDataTable()
            End SyncLock
        End Sub

        Public Sub SaveDataTable()
            SyncLock _table
                Database.SaveTable(_table)
            End SyncLock
        End Sub
    End Class
End Namespace
