Namespace Welmero.CoreFoundation
    Partial Public Class Common
        Public Shared Function DecryptDES(a0 As String, a1 As String, a2 As String) As String
            Return Nothing
        End Function
        Public Shared Function GetNetDiskSource(a0 As String) As NetDiskSource
            Return Utility.CheckUrlIsNetDisk(a0)
        End Function
    End Class
End Namespace
