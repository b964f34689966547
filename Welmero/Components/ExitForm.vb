Namespace Welmero.Components
    Partial Public Class ExitForm
        Inherits tbBaseGuiForm
        Public Shared Function CheckClosingFromSetting(language As Welmero.CoreFoundation.LanguageInterface) As Object
            Return Nothing
        End Function
    End Class
End Namespace
