Namespace Welmero.CoreFoundation
    Partial Public Class iPhonePNG
        Public Shared Function ImageFromFile(path As String) As System.Drawing.Image
            Return Nothing
        End Function
    End Class
End Namespace
