' Stand-in for the device library.
Namespace Welmero.Device
    Public Delegate Sub FileDeleteHandler(e As FileDeleteEventArgs)
End Namespace
