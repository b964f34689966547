' Stand-in for the device library's handler of a file about to be deleted on the device.
Namespace Welmero.Device
    Public Delegate Sub FileDeleteHandler(e As FileDeleteEventArgs)
End Namespace
