Imports System.Runtime.InteropServices

Namespace Welmero.Components
    Public Delegate Sub NewWindow3EventHandler(sender As tbWebBrowserEx, ByRef ppDisp As Object, ByRef Cancel As Boolean, flags As UInteger, targetFrameName As String, postData As String)

    ''' <summary>
    ''' A WebBrowser that also raises the engine's NewWindow3 (the popup's address in the last
    ''' argument), through a sink on the engine's DWebBrowserEvents2. Without an engine (Mono) the
    ''' sink is never made and the event never comes.
    ''' </summary>
    Partial Public Class tbWebBrowserEx
        Inherits System.Windows.Forms.WebBrowser
        Public Event NewWindow3 As NewWindow3EventHandler

        Private _newWindow3Cookie As System.Windows.Forms.AxHost.ConnectionPointCookie

        Protected Overrides Sub CreateSink()
            MyBase.CreateSink()
            Try
                AttachNewWindow3()
            Catch ex As Exception
            End Try
        End Sub

        Private Sub AttachNewWindow3()
            _newWindow3Cookie = New System.Windows.Forms.AxHost.ConnectionPointCookie(Me.ActiveXInstance, New WebBrowserEvents2Sink(Me), GetType(DWebBrowserEvents2))
        End Sub

        Protected Overrides Sub DetachSink()
            If _newWindow3Cookie IsNot Nothing Then
                _newWindow3Cookie.Disconnect()
                _newWindow3Cookie = Nothing
            End If
            MyBase.DetachSink()
        End Sub

        Friend Sub RaiseNewWindow3(ByRef ppDisp As Object, ByRef cancel As Boolean, flags As UInteger, urlContext As String, url As String)
            RaiseEvent NewWindow3(Me, ppDisp, cancel, flags, urlContext, url)
        End Sub

        <ComImport(), Guid("34A715A0-6587-11D0-924A-0020AFC7AC4D"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
        Public Interface DWebBrowserEvents2
            <DispId(273)>
            Sub NewWindow3(<[In](), Out(), MarshalAs(UnmanagedType.IDispatch)> ByRef ppDisp As Object, <[In](), Out()> ByRef Cancel As Boolean, <[In]()> dwFlags As UInteger, <[In](), MarshalAs(UnmanagedType.BStr)> bstrUrlContext As String, <[In](), MarshalAs(UnmanagedType.BStr)> bstrUrl As String)
        End Interface

        <ClassInterface(ClassInterfaceType.None)>
        Private Class WebBrowserEvents2Sink
            Inherits StandardOleMarshalObject
            Implements DWebBrowserEvents2

            Private ReadOnly _browser As tbWebBrowserEx

            Public Sub New(browser As tbWebBrowserEx)
                _browser = browser
            End Sub

            Public Sub NewWindow3(ByRef ppDisp As Object, ByRef Cancel As Boolean, dwFlags As UInteger, bstrUrlContext As String, bstrUrl As String) Implements DWebBrowserEvents2.NewWindow3
                _browser.RaiseNewWindow3(ppDisp, Cancel, dwFlags, bstrUrlContext, bstrUrl)
            End Sub
        End Class
    End Class
End Namespace
