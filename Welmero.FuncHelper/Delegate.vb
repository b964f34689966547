''' <summary>
''' Declares only delegate signatures for callbacks and handlers, so all behaviour comes from the
''' methods bound to them.
''' </summary>
Public Delegate Sub CompleteAsyncAnalyseUrlHandler(sender As Object, item As Welmero.CoreFoundation.MultiThreadDownloadItem)
Public Delegate Function GetPageHtmlHandler(wholeBody As Boolean) As String
Public Delegate Function GetRegCodePicCallback(ByRef webBrowser As WebBrowser, imgID As String, imgSrc As String, imgAlt As String) As Image
Public Delegate Sub NavigateCallback(url As String)
''' <summary>
''' ByRef lets the bound method overwrite the caller's image source and alt text while also
''' returning an integer.
''' </summary>
Public Delegate Function PicIndexCallback(ByRef webBrowser As WebBrowser, ByRef imgSrc As String, ByRef imgAlt As String) As Integer
Public Delegate Sub ViewChangedHandler(targetView As Analyse115DownloadUrlForm.View)
