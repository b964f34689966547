Imports System.IO

Namespace Welmero.Device
    ''' <summary>
    ''' Stand-in for the device library's device manager (the USB device list). A device is a folder:
    ''' the device root (environment variable OBROTOR_DEVICE_ROOT, else "Devices" in the program's
    ''' data folder) holds one subfolder per connected device, with a small info
    ''' file "Device.txt" (see iPhoneDevice). A subfolder with that file appearing is a connect, its going
    ''' a disconnect; the root is polled twice a second once StartListen has been called.
    ''' </summary>
    Partial Public Class MobileDeviceManager
        Public Const DeviceRootVariable As String = "OBROTOR_DEVICE_ROOT"

        Public Property ConnectedDevices As New List(Of iPhoneDevice)
        Public Event ConnectionChanged As EventHandler(Of ConnectionChangedEventArgs)

        Private _timer As System.Threading.Timer
        Private _polling As Integer

        Public Shared ReadOnly Property DeviceRoot As String
            Get
                Dim root As String = Environment.GetEnvironmentVariable(DeviceRootVariable)
                If String.IsNullOrEmpty(root) Then root = Path.Combine(Welmero.CoreFoundation.Folder.ObroTorFolder, "Devices")
                Return root
            End Get
        End Property

        Public Sub StartListen()
            _stopped = False
            If _timer Is Nothing Then _timer = New System.Threading.Timer(AddressOf Poll, Nothing, 0, 500)
        End Sub

        Public Sub StopListen()
            _stopped = True
            If _timer IsNot Nothing Then _timer.Dispose()
            _timer = Nothing
        End Sub

        Private _stopped As Boolean

        ''' <summary>Compares the device folders with the connected list and raises one event per change.</summary>
        Private Sub Poll(state As Object)
            If _stopped OrElse System.Threading.Interlocked.Exchange(_polling, 1) = 1 Then Return
            Try
                Dim present As New List(Of String)
                If Directory.Exists(DeviceRoot) Then
                    For Each dir As String In Directory.GetDirectories(DeviceRoot)
                        If File.Exists(Path.Combine(dir, iPhoneDevice.InfoFileName)) Then present.Add(dir)
                    Next
                End If
                For Each dev As iPhoneDevice In ConnectedDevices.ToArray()
                    If Not present.Contains(dev.DeviceFolder) Then
                        dev.IsConnected = False
                        ConnectedDevices.Remove(dev)
                        If Not _stopped Then RaiseEvent ConnectionChanged(Me, New ConnectionChangedEventArgs With {.Action = DeviceAction.Disconnected, .Device = dev})
                    End If
                Next
                For Each dir As String In present
                    If ConnectedDevices.Exists(Function(d) d.DeviceFolder = dir) Then Continue For
                    Dim dev As New iPhoneDevice(dir)
                    ConnectedDevices.Add(dev)
                    If Not _stopped Then RaiseEvent ConnectionChanged(Me, New ConnectionChangedEventArgs With {.Action = DeviceAction.Connected, .Device = dev})
                Next
            Catch ex As Exception
            Finally
                System.Threading.Interlocked.Exchange(_polling, 0)
            End Try
        End Sub
    End Class
End Namespace
