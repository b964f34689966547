Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' One task of the download manager. The ranges of the file each worker fetches are kept here,
    ''' so a stopped task goes on where each range stopped.
    ''' </summary>
    Partial Public Class MultiThreadDownloadItem
        Public Property ItemInfo As MultiThreadDownloadItemInfo

        Friend Class Segment
            Public Start As Long
            ''' <summary>Last byte of the range; -1 when the size is unknown.</summary>
            Public [End] As Long
            Public Done As Long
        End Class

        Friend Segments As New List(Of Segment)
        Friend Cancel As Boolean
        Friend Worker As System.Threading.Thread

        Friend ReadOnly Property Received As Long
            Get
                Dim total As Long = 0
                SyncLock Segments
                    For Each s As Segment In Segments
                        total += s.Done
                    Next
                End SyncLock
                Return total
            End Get
        End Property

        Public Sub New()
        End Sub

        Public Sub New(info As MultiThreadDownloadItemInfo)
            ItemInfo = info
        End Sub
    End Class
End Namespace
