Public Class JhiYglI4I7yhfue2Gvm
    Public Class nSfOSjIwVjNc9r1ByQF
        Public Shared Function bXX3GKFu8(id As Integer) As String
            Return Nothing
        End Function
    End Class
End Class
