''' <summary>The file window's tree: images by key, and its own drawing of a node (icon and text) when owner-drawn.</summary>
Public Class tbTreeViewFile
    Inherits System.Windows.Forms.TreeView

    Public Sub ImageAdd(key As String, image As Image)
        SetImage(key, image)
    End Sub

    Public Sub SetImage(key As String, image As Image)
        If Me.ImageList Is Nothing OrElse image Is Nothing Then Return
        If Me.ImageList.Images.ContainsKey(key) Then Me.ImageList.Images.RemoveByKey(key)
        Me.ImageList.Images.Add(key, image)
    End Sub

    Protected Overrides Sub OnDrawNode(e As DrawTreeNodeEventArgs)
        MyBase.OnDrawNode(e)
        If e.Node Is Nothing OrElse e.Bounds.IsEmpty Then Return
        Dim row As New Rectangle(0, e.Bounds.Top, Me.ClientSize.Width, e.Bounds.Height)
        Dim selected As Boolean = (e.State And TreeNodeStates.Selected) <> 0
        e.Graphics.FillRectangle(If(selected, SystemBrushes.Highlight, SystemBrushes.Window), row)
        Dim x As Integer = 4 + e.Node.Level * Me.Indent
        Dim key As String = If(selected AndAlso e.Node.SelectedImageKey.Length > 0, e.Node.SelectedImageKey, e.Node.ImageKey)
        If Me.ImageList IsNot Nothing AndAlso Me.ImageList.Images.ContainsKey(key) Then
            Dim img As Image = Me.ImageList.Images(key)
            e.Graphics.DrawImage(img, x, row.Top + (row.Height - img.Height) \ 2)
            x += img.Width + 4
        End If
        TextRenderer.DrawText(e.Graphics, e.Node.Text, Me.Font, New Rectangle(x, row.Top, row.Width - x, row.Height), If(selected, SystemColors.HighlightText, SystemColors.WindowText), TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
    End Sub
End Class
