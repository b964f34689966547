Namespace Welmero.CoreFoundation
    Partial Public Class ApplicationBase
        ''' <summary>The program's own folder.</summary>
        Public Shared ReadOnly Property Directory As String
            Get
                Return Folder.AppFolder
            End Get
        End Property
    End Class
End Namespace
