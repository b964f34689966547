Namespace Welmero.CoreFoundation
    Partial Public Class Common
        Public Shared Sub Log(a0 As Object)
        End Sub
        Public Shared Sub LogException(a0 As Object)
        End Sub
        Public Shared Function DecryptDES(a0 As String, a1 As String, a2 As String) As String
            Return Nothing
        End Function
        Public Shared Sub KillThread(a0 As System.Threading.Thread)
        End Sub
        Public Shared Function GetNetDiskSource(a0 As String) As NetDiskSource
            Return Nothing
        End Function
        Public Shared Function ImageFromFile(a0 As String) As System.Drawing.Image
            Return Nothing
        End Function
        Public Shared Function StringFormat(a0 As String, a1 As Integer, a2 As Boolean) As String
            Return Nothing
        End Function
        Public Shared Function ReplaceWinIllegalName(a0 As String) As String
            Return Nothing
        End Function
    End Class
End Namespace
