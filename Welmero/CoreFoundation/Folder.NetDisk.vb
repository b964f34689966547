Namespace Welmero.CoreFoundation
    Partial Public Class Folder
        ''' <summary>The program's own folder (obroTor.exe, CoreModule.r3, Rules115.ini).</summary>
        Public Shared ReadOnly Property AppFolder As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory
            End Get
        End Property

        ''' <summary>The data folder, under the user's application-data folder.</summary>
        Public Shared ReadOnly Property ObroTorFolder As String
            Get
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "obroTor")
            End Get
        End Property
    End Class
End Namespace
