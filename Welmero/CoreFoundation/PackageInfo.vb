Namespace Welmero.CoreFoundation
    Partial Public Class PackageInfo
        Public Property Version As String = ""
        Public Property Name As String = ""
        Public Property Identifier As String = ""
        Public Property UIFileSharingEnabled As Boolean
    End Class
End Namespace
