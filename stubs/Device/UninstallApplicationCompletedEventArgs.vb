Namespace Welmero.Device
    Public Class UninstallApplicationCompletedEventArgs
        Inherits System.EventArgs
        Public Property Identifier As String
    End Class
End Namespace
