Public Delegate Sub DownloadAddOneItemHandler(ByVal item As Welmero.CoreFoundation.MultiThreadDownloadItem, ByVal index As Integer)
''' <summary>
''' ByRef lets a handler replace the caller's list, not only change its items.
''' </summary>
Public Delegate Sub DownloadAddHandler(ByRef list As List(Of Welmero.CoreFoundation.MultiThreadDownloadItem), ByVal blnInsertBegin As Boolean)
Public Delegate Sub DownloadUpdateHandler(ByRef listTask As List(Of Welmero.CoreFoundation.MultiThreadDownloadItem))
