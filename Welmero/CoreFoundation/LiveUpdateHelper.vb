Namespace Welmero.CoreFoundation
    Partial Public Class LiveUpdateHelper
        Public Shared Sub ExtractFiles(frameFolder As String, upFolder As String, files As String())
        End Sub
        Public Shared Sub StartLiveUpdateExe(frameFolder As String, upFolder As String, parentProcess As String, a3 As String)
        End Sub
        Public Shared Property LiveUpdateExist As Boolean
    End Class
End Namespace
