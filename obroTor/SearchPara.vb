''' <summary>
''' Holds a set of search settings as plain values: a path, a text and three flags. Each property
''' only reads or writes its own private field, with no checks.
''' </summary>
Public Class SearchPara
    ''' <summary>
    ''' Starts as Nothing, as does _searchText, until a caller sets it; nothing here rejects empty
    ''' or missing values.
    ''' </summary>
    Private _searchPath As String
    Public Property SearchPath() As String
        Get
            Return Me._searchPath
        End Get
        Set(ByVal Value As String)
            Me._searchPath = Value
        End Set
    End Property
    Private _searchText As String
    Public Property SearchText() As String
        Get
            Return Me._searchText
        End Get
        Set(ByVal Value As String)
            Me._searchText = Value
        End Set
    End Property
    ''' <summary>
    ''' The three Boolean flags start as False and are independent; setting one never changes
    ''' another.
    ''' </summary>
    Private _searchFolder As Boolean
    Public Property SearchFolder() As Boolean
        Get
            Return Me._searchFolder
        End Get
        Set(ByVal Value As Boolean)
            Me._searchFolder = Value
        End Set
    End Property
    Private _searchFolderTop As Boolean
    Public Property SearchFolderTop() As Boolean
        Get
            Return Me._searchFolderTop
        End Get
        Set(ByVal Value As Boolean)
            Me._searchFolderTop = Value
        End Set
    End Property
    Private _searchApp As Boolean
    Public Property SearchApp() As Boolean
        Get
            Return Me._searchApp
        End Get
        Set(ByVal Value As Boolean)
            Me._searchApp = Value
        End Set
    End Property
End Class
