' Adds to the partial form a nested View enum whose members carry explicit integer values.
Imports Welmero.Components
Imports System.Web

Partial Public Class Analyse115DownloadUrlForm
    Inherits tbBaseGuiForm

    Public Enum View
        Login = 0
        Analyse = 1
        VerifyGetCode = 2
        ''' <summary>
        ''' Values are set explicitly, so VerifyHaveCode is 5 although it is declared before 3 and
        ''' 4.
        ''' </summary>
        VerifyHaveCode = 5
        VerifyGetAddress = 3
        VerifyInputCodeError = 4
    End Enum

End Class
