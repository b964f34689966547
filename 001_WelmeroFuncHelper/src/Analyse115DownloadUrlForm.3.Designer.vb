Partial Class Analyse115DownloadUrlForm
    Inherits Welmero.Components.tbBaseGuiForm

End Class
