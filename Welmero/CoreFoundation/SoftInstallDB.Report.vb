Namespace Welmero.CoreFoundation
    Partial Public Class SoftInstallDB
        ''' <summary>The installs not yet reported, as rows.</summary>
        Public Function GetAllSoftInfo() As Object()
            SyncLock Table
                Return Table.Select("Uploaded IS NULL OR Uploaded = False").Cast(Of Object)().ToArray()
            End SyncLock
        End Function

        ''' <summary>Marks the given rows as reported and saves the table.</summary>
        Public Sub UpdateUploadedSoftInfo(arr As Object())
            SyncLock Table
                For Each row As DataRow In arr
                    row("Uploaded") = True
                Next
            End SyncLock
            SaveDataTable()
        End Sub
    End Class
End Namespace
