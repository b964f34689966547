Imports System.Runtime.InteropServices

''' <summary>
''' Accepts a string from another process through WM_COPYDATA and hands it to the MainForm given at
''' construction. Only messages whose wParam is &amp;HF120 are handled; every other message reaches
''' the default window procedure.
''' </summary>
Public Class ProcForm
    Private Structure COPYDATASTRUCT
        Dim dwData As IntPtr
        Dim cbData As Integer
        ''' <summary>
        ''' Marshalled as an ANSI, null-terminated string, so the sending process must supply the
        ''' payload in that encoding.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPStr)> Dim lpData As String
    End Structure
    Private frmMain As MainForm

    Sub New(ByVal frmMain As MainForm)

        ' This call is required by the Windows Form Designer.
        InitializeComponents()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = My.Resources.notifyicon
        Me.frmMain = frmMain
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        Const WM_COPYDATA As Integer = &H4A
        If m.Msg = WM_COPYDATA AndAlso CInt(m.WParam) = &HF120 Then
            Dim ds As COPYDATASTRUCT = CType(m.GetLParam(GetType(COPYDATASTRUCT)), COPYDATASTRUCT)
            Me.frmMain.ProcessAutoInstallArgs(ds.lpData, True, True, False)
        Else
            Call MyBase.WndProc(m)
        End If
    End Sub
End Class
