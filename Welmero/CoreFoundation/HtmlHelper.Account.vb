Namespace Welmero.CoreFoundation
    Partial Public Class HtmlHelper
        ''' <summary>
        ''' The 115 account the vendor's account service hands out (rules key AccountService115, a
        ''' reply {"account":"...","password":"..."}); an empty pair when there is none.
        ''' </summary>
        Public Shared ReadOnly Property Get115UserAccount As KeyValuePair(Of String, String)
            Get
                Dim url As String = Utility.GetRules115Value("AccountService115")
                If url.Length > 0 Then
                    Try
                        Dim reply As JsonObject = JSON.parse(Common.GetContentStringFromUrl(url, System.Text.Encoding.UTF8, 20000))
                        If reply IsNot Nothing AndAlso reply.ContainsKey("account") AndAlso TypeOf reply("account") Is JsonString Then
                            Return New KeyValuePair(Of String, String)(CType(reply("account"), JsonString).Value, CType(reply("password"), JsonString).Value)
                        End If
                    Catch ex As Exception
                        Common.LogException(ex.ToString())
                    End Try
                End If
                Return New KeyValuePair(Of String, String)()
            End Get
        End Property
    End Class
End Namespace
