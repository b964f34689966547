' Stand-in for the device library's file delete handler.
Namespace Welmero.Device
    Public Delegate Sub FileDeleteHandler(e As FileDeleteEventArgs)
End Namespace
