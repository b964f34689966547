Imports System.Threading
Imports Welmero.CoreFoundation
Imports Welmero.Device

Namespace Welmero.Components
    ''' <summary>
    ''' Installs packages onto one device, one after another on a worker thread: transfer (with the
    ''' percentage), install, result. Every step raises InstallStateChanged; the end of the queue raises
    ''' InstallFinished. Both are raised on the worker thread.
    ''' </summary>
    Partial Public Class iPhoneInstallHelper
        Private ReadOnly _queue As New List(Of FileSharingPackageInfo)
        Private _thread As Thread
        Private _cancelUpload As Boolean

        Public ReadOnly Property Device As iPhoneDevice

        Public Sub New(device As Welmero.Device.iPhoneDevice)
            Me.Device = device
        End Sub

        ''' <summary>Takes a package out of the queue if it has not started yet.</summary>
        Public Sub RemoveAbandonApp(app As Welmero.CoreFoundation.FileSharingPackageInfo)
            If app Is Nothing Then Return
            SyncLock _queue
                _queue.RemoveAll(Function(p) p.PackagePath = app.PackagePath)
            End SyncLock
        End Sub

        ''' <summary>Stops the transfer under way; that package ends as not installed.</summary>
        Public Sub UploadCancle()
            _cancelUpload = True
        End Sub

        Public Sub StartToInstallApp(apps As List(Of Welmero.CoreFoundation.FileSharingPackageInfo))
            SyncLock _queue
                For Each app As FileSharingPackageInfo In apps
                    If app Is Nothing OrElse _queue.Exists(Function(p) p.PackagePath = app.PackagePath) Then Continue For
                    _queue.Add(app)
                    Database.Add_InstallTask(app.PackagePath, app.Identifier, Device.Identifier)
                    Raise(app, InstallStateChangedEventArgs.Waiting, 0, "")
                Next
                If _thread Is Nothing OrElse Not _thread.IsAlive Then
                    _thread = New Thread(AddressOf InstallQueue)
                    _thread.IsBackground = True
                    _thread.Start()
                End If
            End SyncLock
        End Sub

        Public Event InstallStateChanged As EventHandler
        Public Event InstallFinished As EventHandler

        Private Sub Raise(app As FileSharingPackageInfo, state As Integer, progress As Integer, message As String)
            RaiseEvent InstallStateChanged(Me, New InstallStateChangedEventArgs With {.Package = app, .State = state, .Progress = progress, .Message = message, .Device = Device})
        End Sub

        Private Sub InstallQueue()
            Do
                Dim app As FileSharingPackageInfo
                SyncLock _queue
                    If _queue.Count = 0 Then
                        _thread = Nothing
                        Exit Do
                    End If
                    app = _queue(0)
                    _queue.RemoveAt(0)
                End SyncLock
                Install(app)
            Loop
            RaiseEvent InstallFinished(Me, New InstallStateChangedEventArgs With {.Device = Device})
        End Sub

        Private Sub Install(app As FileSharingPackageInfo)
            Dim staged As String = Nothing
            Try
                If Not IO.File.Exists(app.PackagePath) Then
                    Raise(app, InstallStateChangedEventArgs.FileNotExist, 0, "")
                    Return
                End If
                _cancelUpload = False
                Dim last As Integer = -1
                staged = Device.TransferPackage(app.PackagePath, Sub(p)
                                                                     If p = last Then Return
                                                                     last = p
                                                                     Raise(app, InstallStateChangedEventArgs.Transfering, p, "")
                                                                 End Sub, Function() _cancelUpload)
                If staged Is Nothing Then
                    Raise(app, InstallStateChangedEventArgs.UnSucceed, 0, "")
                    Return
                End If
                Raise(app, InstallStateChangedEventArgs.Installing, 100, "")
                Dim info As FileSharingPackageInfo = Device.InstallApplication(staged)
                If info Is Nothing Then
                    Raise(app, InstallStateChangedEventArgs.UnSucceed, 0, "")
                Else
                    Database.Delete_InstallTask(app.Identifier, Device.Identifier)
                    SoftInstallDB.GetInstance().AddSoftInfo(info, Device.Identifier)
                    Raise(app, InstallStateChangedEventArgs.Succeed, 100, "")
                End If
            Catch ex As Exception
                Raise(app, InstallStateChangedEventArgs.UnSucceed, 0, ex.Message)
            Finally
                Try
                    If staged IsNot Nothing Then IO.File.Delete(staged)
                Catch
                End Try
            End Try
        End Sub
    End Class

    ''' <summary>One step of an install. State holds the values of obroTor's InstallState.</summary>
    Public Class InstallStateChangedEventArgs
        Inherits EventArgs
        Public Const Waiting As Integer = 0
        Public Const FileNotExist As Integer = 1
        Public Const Transfering As Integer = 3
        Public Const Installing As Integer = 4
        Public Const Succeed As Integer = 5
        Public Const UnSucceed As Integer = 6
        Public Property Package As FileSharingPackageInfo
        Public Property State As Integer
        Public Property Progress As Integer
        Public Property Message As String
        Public Property Device As iPhoneDevice
    End Class
End Namespace
