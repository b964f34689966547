Namespace Welmero.Device
    Partial Public Class SoftManageDB
    End Class
End Namespace
