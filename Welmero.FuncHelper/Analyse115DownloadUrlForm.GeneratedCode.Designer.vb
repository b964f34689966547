Partial Class Analyse115DownloadUrlForm
    Inherits Welmero.Components.tbBaseGuiForm

#Region "Windows 窗体设计器生成的代码"

#End Region
End Class
