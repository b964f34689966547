Namespace Global.Welmero.CoreFoundation
    ''' <summary>
    ''' The 115 rules (addresses, page markers, regular expressions, switches), read once from the
    ''' rules file Rules115.ini that ships with the core module (see Utility.GetRules115).
    ''' </summary>
    Public Class RegularClass
        Private Shared _instance As RegularClass
        Private Shared ReadOnly _lock As New Object()

        Public Shared Function GetInstance() As RegularClass
            SyncLock _lock
                If _instance Is Nothing Then
                    Dim rules As Dictionary(Of String, String) = Utility.GetRules115()
                    Dim text As Func(Of String, String) = Function(key) If(rules.ContainsKey(key), rules(key), "")
                    Dim list As Func(Of String, List(Of String)) = Function(key) New List(Of String)(text(key).Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries))
                    Dim flag As Func(Of String, Boolean) = Function(key) String.Compare(text(key), "True", True) = 0
                    _instance = New RegularClass() With {
                        .OutDateString = text("OutDateString"), .NotExistString = text("NotExistString"),
                        .VerifyIdentifier = text("VerifyIdentifier"), .VerifyImageAlt = text("VerifyImageAlt"),
                        .VerifyImageSrc = text("VerifyImageSrc"), .VerifyRandomCode = text("VerifyRandomCode"),
                        .RegularFor115 = text("RegularFor115"), .RegularFor115Mirror = text("RegularFor115Mirror"),
                        .Page115PostData = text("Page115PostData"), .CannotAnlayseList = list("CannotAnlayseList"),
                        .LoginInputUrl = text("LoginInputUrl"), .LoginResultUrl = text("LoginResultUrl"),
                        .LoginBridgeNewUrl = text("LoginBridgeNewUrl"), .Logout115PostData = text("Logout115PostData"),
                        .Logout115Url = text("Logout115Url"), .Login115PostData = text("Login115PostData"),
                        .Login115Url = text("Login115Url"), .VerifyPostString = text("VerifyPostString"),
                        .GetCurrentIPS = text("GetCurrentIPS"), .RegularDBankDirectUrlKey = text("RegularDBankDirectUrlKey"),
                        .RegularEasouEncryKey = text("RegularEasouEncryKey"), .RegularDBankEncryKey = text("RegularDBankEncryKey"),
                        .AllowAnalyse115 = flag("AllowAnalyse115"), .AllowAnalyse115Page = flag("AllowAnalyse115Page"),
                        .AdvertisementSites = list("AdvertisementSites"), .ShowVideoLocal = flag("ShowVideoLocal"),
                        .IsAccelerate115 = flag("IsAccelerate115")}
                End If
                Return _instance
            End SyncLock
        End Function
        Public Property OutDateString As String
        Public Property NotExistString As String
        Public Property VerifyIdentifier As String
        Public Property VerifyImageAlt As String
        Public Property VerifyImageSrc As String
        Public Property VerifyRandomCode As String
        Public Property RegularFor115 As String
        ''' <summary>Mirror links of a share page: groups Type (a Download115Type name) and Url.</summary>
        Public Property RegularFor115Mirror As String
        ''' <summary>When set, the page method POSTs this (with {0} = the share address) and reads a gzip reply.</summary>
        Public Property Page115PostData As String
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
        Public Property AdvertisementSites As List(Of String)
        Public Property ShowVideoLocal As Boolean
        Public Property IsAccelerate115 As Boolean
    End Class
End Namespace
