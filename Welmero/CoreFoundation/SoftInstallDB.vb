Imports System.IO

Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' The local table of installs (one row per app installed onto a device), a DataTable saved as
    ''' XML in the data folder.
    ''' </summary>
    Partial Public Class SoftInstallDB
        Private Shared ThisInstance As SoftInstallDB
        Private Shared ReadOnly SynObject As New Object
        Protected ReadOnly Table As DataTable

        Private Sub New()
            Table = New DataTable("SoftInstall")
            Table.Columns.Add("Identifier", GetType(String))
            Table.Columns.Add("Name", GetType(String))
            Table.Columns.Add("Version", GetType(String))
            Table.Columns.Add("Device", GetType(String))
            Table.Columns.Add("InstallTime", GetType(DateTime))
            Table.Columns.Add("Uploaded", GetType(Boolean))
            Try
                If File.Exists(DataFile) Then Table.ReadXml(DataFile)
            Catch ex As Exception
                Common.LogException(ex.ToString())
            End Try
        End Sub

        Private Shared ReadOnly Property DataFile As String
            Get
                Return Path.Combine(Folder.ObroTorFolder, "SoftInstallDB.xml")
            End Get
        End Property

        Public Sub SaveDataTable()
            SyncLock Table
                Folder.CheckFolder(Path.GetDirectoryName(DataFile))
                Table.WriteXml(DataFile, XmlWriteMode.WriteSchema)
            End SyncLock
        End Sub

        Public Shared Function GetInstance() As SoftInstallDB
            SyncLock SynObject
                If ThisInstance Is Nothing Then ThisInstance = New SoftInstallDB()
                Return ThisInstance
            End SyncLock
        End Function
    End Class
End Namespace
