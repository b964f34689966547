Namespace Welmero.Device
    Public Class SoftManageDB
    End Class
End Namespace
