Namespace Welmero.CoreFoundation
    Partial Public Class LanguageInterface
        Public ReadOnly Property FileNotExistStatus As String
            Get
                Return GetString("FileNotExistStatus")
            End Get
        End Property

        Public ReadOnly Property FileNotExistMsgStr As String
            Get
                Return GetString("FileNotExistMsgStr")
            End Get
        End Property

        Public ReadOnly Property RestoreContainerStatus As String
            Get
                Return GetString("RestoreContainerStatus")
            End Get
        End Property

        Public ReadOnly Property InstalledSucceed As String
            Get
                Return GetString("InstalledSucceed")
            End Get
        End Property

        Public ReadOnly Property FinishInstallStatusValue As String
            Get
                Return GetString("FinishInstallStatusValue")
            End Get
        End Property

        Public ReadOnly Property WaitingInstall As String
            Get
                Return GetString("WaitingInstall")
            End Get
        End Property

        Public ReadOnly Property InstallingStatus As String
            Get
                Return GetString("InstallingStatus")
            End Get
        End Property

        Public ReadOnly Property InstallingStatusValue As String
            Get
                Return GetString("InstallingStatusValue")
            End Get
        End Property

        Public ReadOnly Property InstallStatus As String
            Get
                Return GetString("InstallStatus")
            End Get
        End Property

        Public ReadOnly Property DownloadCompleteStatus As String
            Get
                Return GetString("DownloadCompleteStatus")
            End Get
        End Property

        Public ReadOnly Property NotFitInstall As String
            Get
                Return GetString("NotFitInstall")
            End Get
        End Property

        Public ReadOnly Property UnZipping As String
            Get
                Return GetString("UnZipping")
            End Get
        End Property

        Public ReadOnly Property TransferingStatusValue As String
            Get
                Return GetString("TransferingStatusValue")
            End Get
        End Property

        Public ReadOnly Property DownloadStartStatus As String
            Get
                Return GetString("DownloadStartStatus")
            End Get
        End Property

        Public ReadOnly Property RestoredDownloadStatusValue As String
            Get
                Return GetString("RestoredDownloadStatusValue")
            End Get
        End Property

        Public ReadOnly Property FailStatus As String
            Get
                Return GetString("FailStatus")
            End Get
        End Property

        Public ReadOnly Property TotalLengthUnknow As String
            Get
                Return GetString("TotalLengthUnknow")
            End Get
        End Property

        Public ReadOnly Property PauseStatus As String
            Get
                Return GetString("PauseStatus")
            End Get
        End Property

        Public ReadOnly Property DownloadWaitingStatusValue As String
            Get
                Return GetString("DownloadWaitingStatusValue")
            End Get
        End Property

        Public ReadOnly Property InstallStatusValue As String
            Get
                Return GetString("InstallStatusValue")
            End Get
        End Property

        Public ReadOnly Property DeleteSingleMsgStr As String
            Get
                Return GetString("DeleteSingleMsgStr")
            End Get
        End Property

        Public ReadOnly Property DeleteDownloadCountMsgStr As String
            Get
                Return GetString("DeleteDownloadCountMsgStr")
            End Get
        End Property

        Public ReadOnly Property HourString As String
            Get
                Return GetString("HourString")
            End Get
        End Property

        Public ReadOnly Property ZeroHourString As String
            Get
                Return GetString("ZeroHourString")
            End Get
        End Property

        Public ReadOnly Property MinuteString As String
            Get
                Return GetString("MinuteString")
            End Get
        End Property
    End Class
End Namespace
