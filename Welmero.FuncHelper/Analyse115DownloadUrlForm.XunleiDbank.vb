Imports System.IO
Imports Welmero.CoreFoundation
Imports Welmero.Components
Imports System.Text
Imports System.Web


Partial Public Class Analyse115DownloadUrlForm
    Inherits tbBaseGuiForm

    Private _isCancel As Boolean


    Public Function GetPicIndex(ByRef webBrowser As WebBrowser, ByRef imgSrc As String, ByRef imgAlt As String) As Integer
        Dim picIndex As Integer = -1
        If wbNavigate.InvokeRequired Then
            picIndex = wbNavigate.Invoke(New PicIndexCallback(AddressOf GetPicIndex), webBrowser, imgSrc, imgAlt)
            Return picIndex
        End If
        Try
            Dim i As Integer = 0
            Dim j As Integer = webBrowser.Document.Images.Count - 1
            Dim img As Object
            While i <= j
                img = webBrowser.Document.Images(i).DomElement
                If imgAlt.Length = 0 Then
                    If img.outerhtml.indexof(imgSrc) >= 0 Then
                        picIndex = i
                    End If
                ElseIf imgSrc.Length = 0 Then
                    If img.alt.indexof(imgAlt) >= 0 Then
                        picIndex = i
                    End If
                Else
                    If (img.alt IsNot Nothing AndAlso img.alt.indexof(imgAlt) >= 0) OrElse img.outerhtml.indexof(imgSrc) >= 0 Then
                        picIndex = i
                    End If
                End If
                i += 1
            End While
        Catch ex As Exception
            Common.LogException(ex.ToString())
            Return -1
        End Try
        Return picIndex
    End Function

#Region "按页面内容进行解析"

    ''' <summary>
    ''' 分析页面
    ''' </summary>
    Public Function AnalyseXunleiDownloadUrlByPage() As String
        Dim downloadUrl As String = String.Empty
        Dim strPageHtml As String = Common.GetContentStringFromUrl(_analyseUrl, Encoding.UTF8, 20000)

        If strPageHtml.Length > 0 Then
            Dim dt As DataTable

            Dim strRegexKey As String
            Try
                strRegexKey = RegularClass.GetInstance().RegularEasouEncryKey
                dt = GetMatchStrings(strPageHtml, New String() {strRegexKey}, New String() {"Eid"})

                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                    For Each drEach As DataRow In dt.Rows
                        downloadUrl = HttpUtility.UrlDecode(drEach("Eid").ToString())
                        Exit For
                    Next
                End If

                If downloadUrl.Length <= 0 OrElse _stopRequested Then
                    Common.Log("没有下载地址,停止转换下载地址")
                End If
            Catch ex As Exception
                Common.LogException(ex.ToString())
            End Try
        Else
            Common.LogException("获取页面内容失败")
        End If

        Utility.WaitSeconds(0.5)

        Return downloadUrl
    End Function

    ''' <summary>
    ''' 分析Dbank下载地址
    ''' </summary>
    Public Function AnalyseDbankDownloadUrlByPage() As String
        Dim strDbankDownloadUrl As String = String.Empty
        Dim strPageHtml As String = Common.GetContentStringFromUrl(_analyseUrl, Encoding.UTF8, 20000)

        If strPageHtml.Length > 0 Then
            Dim dtDbank As DataTable
            Try

                Dim regularDbank As String = RegularClass.GetInstance().RegularDBankEncryKey
                Dim dbankKey As String = String.Empty
                Dim dbankEid As String = String.Empty

                dtDbank = GetMatchStrings(strPageHtml, New String() {regularDbank}, New String() {"Eid", "Key"})
                If Not dtDbank Is Nothing AndAlso dtDbank.Rows.Count > 0 Then
                    For Each drEach As DataRow In dtDbank.Rows
                        dbankEid = drEach("Eid").ToString().Replace("""", "")
                        dbankKey = drEach("Key").ToString().Replace("""", "")
                        Exit For
                    Next
                End If


                If dbankKey.Length > 0 AndAlso dbankEid.Length > 0 Then
                    Dim batFile As String = System.IO.Path.Combine(Folder.TempFolder, "dbankDecrypt.bat")

                    If Not File.Exists(batFile) Then
                        Using sw As StreamWriter = New StreamWriter(batFile, False, System.Text.Encoding.ASCII)
                            sw.Write(My.Resources.dbankdecrypt)
                        End Using

                        Dim fi As FileInfo = New FileInfo(batFile)
                        fi.Attributes = FileAttributes.Hidden
                    End If
                    Dim cmdFormat As String = "{0} /b {2} /d {1}"
                    Dim cmd As String = "/C" + batFile + String.Format(cmdFormat, " /a", dbankEid, dbankKey)

                    NavigateDbankPage(cmd)

                    Dim dt As DateTime = DateTime.Now
                    While Not _dbankPageLoaded AndAlso DateTime.Now.Subtract(dt).TotalSeconds < 10
                        Utility.WaitSeconds(0.2)
                    End While
                    strDbankDownloadUrl = _dbankUrl
                Else
                    regularDbank = RegularClass.GetInstance().RegularDBankDirectUrlKey
                    dtDbank = GetMatchStrings(strPageHtml, New String() {regularDbank}, New String() {"Eid"})
                    If Not dtDbank Is Nothing AndAlso dtDbank.Rows.Count > 0 Then
                        Dim drEach As DataRow
                        For Each drEach In dtDbank.Rows
                            strDbankDownloadUrl = HttpUtility.UrlDecode(drEach("Eid").ToString())
                            Exit For
                        Next
                    End If

                End If

                If strDbankDownloadUrl.Length <= 0 OrElse _stopRequested Then
                    Common.Log("没有下载地址,停止转换下载地址")
                End If

            Catch ex As Exception
                Common.LogException(ex.ToString())
            End Try
        Else
            Common.LogException("获取页面内容失败")
        End If

        Utility.WaitSeconds(0.5)

        Return strDbankDownloadUrl
    End Function

#End Region


#Region "内置浏览器"

    Private Sub NavigateDbankPage(ByVal url As String)
        If wbDbank.InvokeRequired Then
            wbDbank.Invoke(New NavigateCallback(AddressOf NavigateDbankPage), url)
        Else
            wbDbank.Navigate(url)
        End If
    End Sub

    Private Sub OnDbankDocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        Dim bodyText As String = HttpUtility.UrlDecode(wbDbank.Document.Body.InnerText)
        If Not String.IsNullOrEmpty(bodyText) AndAlso bodyText.StartsWith("http") Then
            _dbankUrl = bodyText.Trim()
        End If
        _dbankPageLoaded = True
    End Sub

#End Region

    Private Sub StartAnalyse(ByVal url As String)
        If String.IsNullOrEmpty(url) Then
            ResetAnalyse()
        Else
            _analyseUrl = url
            _isAnalysing = True
            Me.Show()
        End If
    End Sub

    Public Sub CancelAnalyse()
        _isCancel = True
        Me.CloseForm()
    End Sub


End Class
