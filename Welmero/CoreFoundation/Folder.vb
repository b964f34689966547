Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' The program's folders: AppFolder is the program's own folder; the data folder (ini file,
    ''' cache, temp, default download folder) lies under the user's application-data folder.
    ''' </summary>
    Partial Public Class Folder
        Public Shared ReadOnly Property AppFolder As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory
            End Get
        End Property

        Public Shared ReadOnly Property ObroTorFolder As String
            Get
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "obroTor")
            End Get
        End Property

        Public Shared ReadOnly Property ConfigIniFile As String
            Get
                Return IO.Path.Combine(ObroTorFolder, "Setting.ini")
            End Get
        End Property

        Public Shared ReadOnly Property TempFolder As String
            Get
                Return IO.Path.Combine(ObroTorFolder, "Temp")
            End Get
        End Property

        ''' <summary>The folder the file-sharing window's drag-out copies device files to; it holds nothing else.</summary>
        Public Shared ReadOnly Property DragOutFolder As String
            Get
                Return IO.Path.Combine(TempFolder, "DragOut")
            End Get
        End Property

        ''' <summary>The folder the program's upgrade package is unpacked into; it holds nothing else.</summary>
        Public Shared ReadOnly Property UpgradeFolder As String
            Get
                Return IO.Path.Combine(TempFolder, "Upgrade")
            End Get
        End Property

        Public Shared ReadOnly Property CacheFolder As String
            Get
                Return IO.Path.Combine(ObroTorFolder, "Cache")
            End Get
        End Property

        Public Shared ReadOnly Property DownloadFolder As String
            Get
                Return IO.Path.Combine(ObroTorFolder, "Download")
            End Get
        End Property

        ''' <summary>The folder iTunes keeps its mobile applications in, under the user's music folder.</summary>
        Public Shared ReadOnly Property iTunesMobileApplications As String
            Get
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "iTunes", "iTunes Media", "Mobile Applications")
            End Get
        End Property

        ''' <summary>Creates the given folder, or with none the program's data folders, when missing.</summary>
        Public Shared Sub CheckFolder(Optional ByVal folder As String = Nothing)
            If folder IsNot Nothing Then
                If folder.Length > 0 AndAlso Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
                Return
            End If
            For Each f As String In New String() {ObroTorFolder, TempFolder, CacheFolder}
                If Not IO.Directory.Exists(f) Then IO.Directory.CreateDirectory(f)
            Next
        End Sub
    End Class
End Namespace
