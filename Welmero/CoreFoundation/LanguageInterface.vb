Namespace Welmero.CoreFoundation
    Partial Public Class LanguageInterface
        Public Sub New(resourceLanguage As Object, culture As System.Globalization.CultureInfo)
        End Sub
        Public Function GetString(a0 As String) As String
            Return Nothing
        End Function
        Public Function StringByID(id As StringId) As String
            Return Nothing
        End Function
        Public Property FileNotExistStatus As String
        Public Property FileNotExistMsgStr As String
        Public Property RestoreContainerStatus As String
        Public Property InstalledSucceed As String
        Public Property FinishInstallStatusValue As String
        Public Property WaitingInstall As String
        Public Property InstallingStatus As String
        Public Property InstallingStatusValue As String
        Public Property InstallStatus As String
        Public Property DownloadCompleteStatus As String
        Public Property NotFitInstall As String
        Public Property UnZipping As String
        Public Property TransferingStatusValue As String
        Public Property DownloadStartStatus As String
        Public Property RestoredDownloadStatusValue As String
        Public Property FailStatus As String
        Public Property TotalLengthUnknow As String
        Public Property PauseStatus As String
        Public Property DownloadWaitingStatusValue As String
        Public Property InstallStatusValue As String
        Public Property DeleteSingleMsgStr As String
        Public Property DeleteDownloadCountMsgStr As String
        Public Property HourString As String
        Public Property ZeroHourString As String
        Public Property MinuteString As String
        Public Sub New()
        End Sub
    End Class
End Namespace
