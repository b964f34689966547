Namespace Welmero.CoreFoundation
    Partial Public Class Utility
        Public Shared Sub WaitSeconds(a0 As Single)
        End Sub
        Public Shared Function CheckUrlIsNetDisk(a0 As String) As NetDiskSource
            Return Nothing
        End Function
        Public Shared Function LoadAssmebly(a0 As String) As System.Reflection.Assembly
            Return Nothing
        End Function
        Public Shared Function LoadClass(asm As System.Reflection.Assembly, className As String, args As Object()) As Object
            Return Nothing
        End Function
        Public Shared Function tbCallByName(target As Object, name As String, callType As enmCallType, value As Object) As Object
            Return Nothing
        End Function
        Public Shared Function tbCallSharedFunctionByName(asm As System.Reflection.Assembly, className As String, methodName As String, args As Object) As Object
            Return Nothing
        End Function
        Public Shared Sub tbCallEvent(asm As System.Reflection.Assembly, className As String, eventName As String, dllObject As Object, target As Object, method As String)
        End Sub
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
