Namespace Welmero.Components
    ''' <summary>Column names of the software list that the search reads.</summary>
    Partial Public Class tbDataGridView
        Public Shared Property columnKey_AppName As String = "colName"
        Public Shared Property columnKey_Name As String = "colAccount"
        Public Shared Property columnKey_AppType As String = "colType"
    End Class
End Namespace
