Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' What the manager keeps of a task: where it comes from, where it goes and how far it is.
    ''' </summary>
    Partial Public Class MultiThreadDownloadItemInfo
        Public Property ListUrl As List(Of KeyValuePair(Of String, String))
        Public Property Identifier As String
        Public Property Version As String
        Public Property LoadId As String
        Public Property UrlId As String
        Public Property IsSingleThread As Boolean
        Public Property Cookies As Dictionary(Of String, String)
        Public Property SourceUrl As String
        Public Property SavePath As String
        Public Property Type As ResourceType
        Public Property [Class] As ResourceClass
        Public Property Category As String
        Public Property Source As TaskSource
        Private _url As String

        ''' <summary>
        ''' The address being downloaded; until one is set, the first address of ListUrl.
        ''' </summary>
        Public Property Url As String
            Get
                If String.IsNullOrEmpty(_url) AndAlso ListUrl IsNot Nothing AndAlso ListUrl.Count > 0 Then Return ListUrl(0).Key
                Return _url
            End Get
            Set(value As String)
                _url = value
            End Set
        End Property

        Public Property Name As String
        Public Property ResourceSize As Long
        Public Property Progress As Integer
        Public Property Status As TaskState
        Public Property TaskID As Long
        Public Property FilePath As String
        Public Property TempPath As String
        Public Property ReceiveSize As Long
        Public Sub New()
        End Sub
    End Class
End Namespace
