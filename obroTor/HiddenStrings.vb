''' <summary>The program's own strings that the code keeps hidden, each looked up by its number.</summary>
Public Class HiddenStrings
    Public Class Table
        Public Shared Function GetString(id As Integer) As String
            Return Nothing
        End Function
    End Class
End Class
