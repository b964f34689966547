Namespace Welmero.Device
    Public Delegate Sub FileDeleteHandler(e As FileDeleteEventArgs)
End Namespace
