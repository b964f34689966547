Public Class tbTreeViewFile
    Inherits System.Windows.Forms.TreeView
    Public Sub ImageAdd(key As String, image As Image)
    End Sub
    Public Sub SetImage(key As String, image As Image)
    End Sub
End Class
