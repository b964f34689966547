Namespace Welmero.CoreFoundation
    Partial Public Class Utility
        Public Shared Function unzip(a0 As String, a1 As String) As Integer
            Return Nothing
        End Function
        Public Shared Function GetParamValueFromQuery(key As String, query As String, charset As Object, Optional a3 As Object = Nothing) As String
            Return Nothing
        End Function
        Public Shared Function FormatFileSize(a0 As Long) As String
            Return Nothing
        End Function
        Public Shared Function GetThumbnail(img As System.Drawing.Image, size As System.Drawing.Size, a2 As Boolean, Optional a3 As Boolean = False) As System.Drawing.Image
            Return Nothing
        End Function
        Public Shared Function GetImageFormFile(a0 As String) As System.Drawing.Image
            Return Nothing
        End Function
        Public Enum enmCallType
            PropertyGet
            PropertySet
        End Enum
    End Class
End Namespace
