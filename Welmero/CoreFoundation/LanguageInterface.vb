Namespace Welmero.CoreFoundation
    ''' <summary>
    ''' Gives the program's texts: the text for a key from the language resources, else the key itself.
    ''' </summary>
    Partial Public Class LanguageInterface
        Private ReadOnly _resources As Resources.ResourceManager
        Private ReadOnly _culture As Globalization.CultureInfo

        Public Sub New(ByVal resourceLanguage As Object, ByVal culture As Globalization.CultureInfo)
            _resources = TryCast(resourceLanguage, Resources.ResourceManager)
            _culture = culture
        End Sub

        Public Sub New()
            Me.New(ResManager.Language, Globalization.CultureInfo.CurrentCulture)
        End Sub

        Public ReadOnly Property Culture As Globalization.CultureInfo
            Get
                Return _culture
            End Get
        End Property

        Public Function GetString(ByVal key As String) As String
            Dim text As String = Nothing
            If _resources IsNot Nothing AndAlso Not String.IsNullOrEmpty(key) Then
                Try
                    text = _resources.GetString(key, _culture)
                Catch ex As Exception
                End Try
            End If
            Return If(text, key)
        End Function

        ''' <summary>The text for a key, or the fallback where there is no language or it has no text for the key.</summary>
        Public Shared Function GetText(ByVal language As LanguageInterface, ByVal key As String, ByVal fallback As String) As String
            Dim s As String = If(language Is Nothing, Nothing, language.GetString(key))
            Return If(String.IsNullOrEmpty(s) OrElse s = key, fallback, s)
        End Function

        Public Function StringByID(ByVal id As StringId) As String
            Return GetString(id.ToString())
        End Function
    End Class
End Namespace
