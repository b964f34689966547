Namespace Welmero.CoreFoundation
    Partial Public Class SystemIcon
        Public Shared Function GetFileIcon(path As String, large As Boolean, isDirectory As Boolean) As System.Drawing.Icon
            Return Nothing
        End Function
    End Class
End Namespace
