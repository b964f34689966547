Namespace Welmero.CoreFoundation
    Partial Public Class MultiThreadDownloadCompletedEventArgs
        Inherits System.EventArgs
        Public Property ResourceSize As Long
        Public Property CurrentLength As Long
        Public Property ExceptionCancle As Boolean
        Public Property Progress As Integer
        Public Property Cancel As Boolean
        Public Property CurPosition As Long
    End Class
End Namespace
