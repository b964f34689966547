Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' The vendor's service addresses. Each is a setting: the environment variable OBROTOR_URL_&lt;NAME&gt;,
    ''' else the key &lt;Name&gt; of section [WebUrl] in the ini file, else blank (the code holds none).
    ''' </summary>
    Partial Public Class WebUrl
        ''' <summary>Version service of the program; the version asked about is appended.</summary>
        Public Shared ReadOnly Property CheckUpgrade As String
            Get
                Return Setting("CheckUpgrade")
            End Get
        End Property

        ''' <summary>Version service of the core module; its file version is appended.</summary>
        Public Shared ReadOnly Property CoreVersion As String
            Get
                Return Setting("CoreVersion")
            End Get
        End Property

        Public Shared ReadOnly Property Weibo As String
            Get
                Return Setting("Weibo")
            End Get
        End Property

        Public Shared ReadOnly Property BBS As String
            Get
                Return Setting("BBS")
            End Get
        End Property

        Public Shared ReadOnly Property Lite As String
            Get
                Return Setting("Lite")
            End Get
        End Property

        Public Shared ReadOnly Property Welmero As String
            Get
                Return Setting("Welmero")
            End Get
        End Property

        ''' <summary>Report service: the recorded installs are posted here.</summary>
        Public Shared ReadOnly Property ReportSoftInstall As String
            Get
                Return Setting("ReportSoftInstall")
            End Get
        End Property

        ''' <summary>Report service: error texts are posted here.</summary>
        Public Shared ReadOnly Property ReportBugLog As String
            Get
                Return Setting("ReportBugLog")
            End Get
        End Property

        ''' <summary>Report service: an app with its real download address is posted here.</summary>
        Public Shared ReadOnly Property ReportSoftDownloadUrl As String
            Get
                Return Setting("ReportSoftDownloadUrl")
            End Get
        End Property

        Private Shared Function Setting(name As String) As String
            Dim value As String = Environment.GetEnvironmentVariable("OBROTOR_URL_" & name.ToUpperInvariant())
            If String.IsNullOrEmpty(value) Then
                Try
                    value = IniClass.GetIniSectionKey("WebUrl", name, Folder.ConfigIniFile)
                Catch ex As Exception
                    value = ""
                End Try
            End If
            Return If(value, "").Trim()
        End Function
    End Class
End Namespace
