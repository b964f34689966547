Namespace Global.Welmero.CoreFoundation
    Public Class RegularClass
        Public Shared Function GetInstance() As RegularClass
            Return Nothing
        End Function
        Public Property OutDateString As String
        Public Property NotExistString As String
        Public Property VerifyIdentifier As String
        Public Property VerifyImageAlt As String
        Public Property VerifyImageSrc As String
        Public Property VerifyRandomCode As String
        Public Property RegularFor115 As String
        Public Property CannotAnlayseList As List(Of String)
        Public Property LoginInputUrl As String
        Public Property LoginResultUrl As String
        Public Property LoginBridgeNewUrl As String
        Public Property Logout115PostData As String
        Public Property Logout115Url As String
        Public Property Login115PostData As String
        Public Property Login115Url As String
        Public Property VerifyPostString As String
        Public Property GetCurrentIPS As String
        Public Property RegularDBankDirectUrlKey As String
        Public Property RegularEasouEncryKey As String
        Public Property RegularDBankEncryKey As String
        Public Property AllowAnalyse115 As Boolean
        Public Property AllowAnalyse115Page As Boolean
    End Class
End Namespace
