Public Class tbControlBar
    Inherits System.Windows.Forms.Control
    Public Property Value As Integer
    Public Property tbIsWaiting As Boolean
End Class
