Public Class ThreadPara
    Public Sub New(name As String, nodeName As String, fullPath As String, nodeType As TreeNodeType, jump As Boolean, refresh As Boolean, a6 As Boolean)
    End Sub
    Public Property Path As String
    Public Property FullPath As String
    Public Property LoadTreeNode As Boolean
    Public Property LoadDetail As Boolean
    Public Property IsGoToPath As Boolean
    Public Property Name As String
    Public Sub New()
    End Sub
End Class
