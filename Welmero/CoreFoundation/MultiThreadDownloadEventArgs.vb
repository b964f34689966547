Namespace Welmero.CoreFoundation
    Partial Public Class MultiThreadDownloadEventArgs
        Inherits System.EventArgs
        Public Property CurPosition As Long
        Public Property CurrentLength As Long
        Public Property ResourceSize As Long
        Public Property Progress As Integer
        Public Property Speed As Long
        Public Property LeftTime As Long
    End Class
End Namespace
