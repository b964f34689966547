' Builds download-task descriptions for a multi-threaded download manager and hands them to it.
' The many GetNewDownloadInfo overloads only fill in defaults and pass everything on to the
' twelve-parameter version. That version builds the URL list, the cookie dictionary, the source,
' the save folder and an .apk file name. New115Task and NewTask are the entry points that place a
' finished description into a MultiThreadDownload. Failures while building are logged rather than
' raised, so callers get Nothing or a partly filled object back.
Imports Welmero.CoreFoundation

Public Class CheckDownloadClass
    ''' <summary>
    ''' 新建一个115任务
    ''' </summary>
    ''' <param name="isUpdate">如果已存在是否更新</param>
    ''' <param name="downManager">下载管理器</param>
    ''' <param name="listUrl">下载地址</param>
    ''' <param name="strUrlId">原始地址ID</param>
    ''' <param name="strLoadId">应用唯一ID</param>
    Public Shared Sub New115Task(ByVal isUpdate As Boolean, _
        ByVal downManager As MultiThreadDownload, _
        ByVal listUrl As List(Of KeyValuePair(Of String, String)), _
        ByVal str115Key As String, _
        ByVal strUrlId As String, _
        ByVal strLoadId As String, _
        ByVal SourceUrl As String, _
        Optional ByVal taskSource As TaskSource = TaskSource.MemberDownload)


        ' The prefixed key is not stored as a key; it goes in as the category, so "abc" is stored
        ' with Category "PE_Lite_abc".
        str115Key = String.Format("PE_Lite_{0}", str115Key)
        ' The url, SKU, version, name and cookie arguments are passed empty, so the addresses come
        ' only from listUrl. An empty listUrl makes the builder return Nothing, which NewTask then
        ' ignores.
        Dim info As MultiThreadDownloadItemInfo = CheckDownloadClass.GetNewDownloadInfo(listUrl, strUrlId, strLoadId, SourceUrl, str115Key, taskSource)

        ' isUpdate passes straight through, and the uuid is left at its empty default.
        NewTask(isUpdate, downManager, info)
    End Sub
    ''' <summary>
    ''' 新增一个任务(支持多地址重下，不连断返回，结束返回)
    ''' </summary>
    ''' <param name="isUpdate">是否加入重复的任务，不带uuid为true</param>
    ''' <param name="downManager">下载管理器</param>
    ''' <param name="info">下载信息</param>
    Public Shared Sub NewTask(ByVal isUpdate As Boolean, _
        ByVal downManager As MultiThreadDownload, _
        ByVal info As MultiThreadDownloadItemInfo, Optional ByVal uuid As String = "")

        ' A Nothing info, such as an empty-input result from GetNewDownloadInfo, is dropped
        ' silently without reaching the manager.
        If info Is Nothing Then
            Exit Sub
        End If
        ' The manager is never handed a Nothing ListUrl; an empty list is put in its place.
        If info.ListUrl Is Nothing Then
            info.ListUrl = New List(Of KeyValuePair(Of String, String))
        End If
        ' The task description, uuid and duplicate flag all go to the manager together.
        downManager.NewTask(info, uuid, isUpdate)
    End Sub
    ''' <summary>
    ''' 会员下载，创建一个下载任务信息
    ''' </summary>
    ''' <param name="url">下载地址</param>
    ''' <param name="strUrlId">原始地址ID</param>
    ''' <param name="strLoadId">应用唯一ID</param>
    ''' <param name="strCookie">cookie</param>
    ''' <returns>信息</returns>
    Public Shared Function GetNewDownloadInfo(ByVal url As String, _
                                              ByVal strUrlId As String, _
                                              ByVal strLoadId As String, _
                                              ByVal strCookie As String, _
                                              ByVal strSourceUrl As String, _
                                              ByVal isFamilySharing As Boolean) As MultiThreadDownloadItemInfo

        ' SKU, version, name and category are passed empty. A fresh empty list makes the builder
        ' derive its addresses from url.
        Return GetNewDownloadInfo(url, "", "", "", strUrlId, strLoadId, strCookie,
                                  strSourceUrl, "",
                                  New List(Of KeyValuePair(Of String, String)),
                                  isFamilySharing)
    End Function
    Public Shared Function ObroTorGetNewDownloadInfo(ByVal url As String, _
                                          ByVal strCookie As String, _
                                          ByVal strSourceUrl As String)

        ' The source is always ObroTor and family sharing is off.
        Return GetNewDownloadInfo(url, "", "", "", "", "", strCookie, strSourceUrl, "", New List(Of KeyValuePair(Of String, String)), False, TaskSource.ObroTor)
    End Function
    Public Shared Function GetNewDownloadInfo(ByVal url As String, _
                                              ByVal strUrlId As String, _
                                              ByVal strLoadId As String, _
                                              ByVal pInfo As PackageInfo) As MultiThreadDownloadItemInfo

        ' pInfo is read here, outside the builder's Try block, so a Nothing pInfo throws to the
        ' caller instead of being logged.
        Return GetNewDownloadInfo(url, pInfo.Identifier, pInfo.Version, pInfo.Name, strUrlId, strLoadId)
    End Function
    Public Shared Function GetNewDownloadInfo(ByVal url As String, _
                                              ByVal softSKU As String, _
                                              ByVal softVersion As String, _
                                              ByVal softName As String, _
                                              ByVal strUrlId As String, _
                                              ByVal strLoadId As String) As MultiThreadDownloadItemInfo

        ' Cookie and source URL are empty here. An empty source URL still goes through the
        ' netDisk_Bp4 check in the builder.
        Return GetNewDownloadInfo(url, softSKU, softVersion, softName, strUrlId, strLoadId, "", "")
    End Function
    Public Shared Function GetNewDownloadInfo(ByVal url As String, _
                                              ByVal softSKU As String, _
                                              ByVal softVersion As String, _
                                              ByVal softName As String, _
                                              ByVal strUrlId As String, _
                                              ByVal strLoadId As String, _
                                              ByVal strSourceUrl As String) As MultiThreadDownloadItemInfo

        Return GetNewDownloadInfo(url, softSKU, softVersion, softName, strUrlId, strLoadId, "", strSourceUrl)
    End Function
    Public Shared Function GetNewDownloadInfo(ByVal listUrl As List(Of KeyValuePair(Of String, String)), _
                                              ByVal strUrlId As String, _
                                              ByVal strLoadId As String, _
                                              ByVal soureUrl As String, _
                                              ByVal strCategory As String, Optional ByVal taskSource As TaskSource = TaskSource.MemberDownload) As MultiThreadDownloadItemInfo

        ' url is empty, so a listUrl with no entries produces Nothing. Otherwise the given entries
        ' are used unchanged, and the file name comes from the info's Url when there is no SKU or
        ' name.
        Return GetNewDownloadInfo("", "", "", "", strUrlId, strLoadId, "", soureUrl, strCategory, listUrl, False, taskSource)
    End Function

    ''' <param name="url">下载地址</param>
    ''' <param name="softSKU">软件英文名称</param>
    ''' <param name="softVersion">软件版本号</param>
    ''' <param name="softName">软件中文名称</param>
    ''' <param name="strUrlId">原始地址ID</param>
    ''' <param name="strLoadId">应用唯一ID</param>
    ''' <param name="strCookie">cookie</param>
    ''' <returns>信息</returns>
    Public Shared Function GetNewDownloadInfo(ByVal url As String, _
                                              ByVal softSKU As String, _
                                              ByVal softVersion As String, _
                                              ByVal softName As String, _
                                              ByVal strUrlId As String, _
                                              ByVal strLoadId As String, _
                                              ByVal strCookie As String,
                                              ByVal strSourceUrl As String) As MultiThreadDownloadItemInfo

        ' Family sharing is off, so the source stays MemberDownload.
        Return GetNewDownloadInfo(url, softSKU, softVersion, softName, strUrlId, strLoadId, strCookie, strSourceUrl, "", New List(Of KeyValuePair(Of String, String)), False)
    End Function
    ''' <param name="url">下载地址</param>
    ''' <param name="softSKU">软件英文名称</param>
    ''' <param name="softVersion">软件版本号</param>
    ''' <param name="softName">软件中文名称</param>
    ''' <param name="strUrlId">原始地址ID</param>
    ''' <param name="strLoadId">应用唯一ID</param>
    ''' <param name="strCookie">cookie</param>
    ''' <returns>信息</returns>
    Public Shared Function GetNewDownloadInfo(ByVal url As String, _
                                              ByVal softSKU As String, _
                                              ByVal softVersion As String, _
                                              ByVal softName As String, _
                                              ByVal strUrlId As String, _
                                              ByVal strLoadId As String, _
                                              ByVal strCookie As String,
                                              ByVal strSourceUrl As String,
                                              ByVal strCategory As String, _
                                              ByVal listUrl As List(Of KeyValuePair(Of String, String))) As MultiThreadDownloadItemInfo

        ' The caller's listUrl is passed on, and the builder adds to it when it is empty.
        Return GetNewDownloadInfo(url, softSKU, softVersion, softName, strUrlId, strLoadId, strCookie, strSourceUrl, strCategory, listUrl, False)
    End Function
    Public Shared Function GetNewDownloadInfo(ByVal url As String, _
                                              ByVal softSKU As String, _
                                              ByVal softVersion As String, _
                                              ByVal softName As String, _
                                              ByVal strUrlId As String, _
                                              ByVal strLoadId As String, _
                                              ByVal strCookie As String,
                                              ByVal strSourceUrl As String,
                                              ByVal strCategory As String, _
                                              ByVal listUrl As List(Of KeyValuePair(Of String, String)), _
                                              ByVal isFamilySharing As Boolean, _
                                              Optional ByVal taskSource As TaskSource = TaskSource.MemberDownload) As MultiThreadDownloadItemInfo
        ' Stays Nothing if the early return is taken, or if an exception occurs before the object
        ' is created.
        Dim newDownloadInfo As MultiThreadDownloadItemInfo = Nothing
        Try

            ' A Nothing listUrl throws here. The exception is logged below and Nothing is
            ' returned.
            If String.IsNullOrEmpty(url) AndAlso (listUrl.Count = 0) Then
                Return newDownloadInfo
            End If
            ' A non-empty listUrl wins and url is ignored. An empty one is changed in place, so a
            ' caller's list will hold the added entries afterwards.
            If (listUrl.Count = 0) Then
                Dim kv As New KeyValuePair(Of String, String)(url, "")

                listUrl.Add(kv)

                ' The same (url, "") pair is added a second time, so the list holds url twice for
                ' every source except netDisk_Bp4, which gets it once.
                If Utility.CheckUrlIsNetDisk(strSourceUrl) <> NetDiskSource.netDisk_Bp4 Then
                    listUrl.Add(kv)
                End If

            End If
            newDownloadInfo = New MultiThreadDownloadItemInfo()
            With newDownloadInfo
                .ListUrl = listUrl
                .Identifier = softSKU
                .Version = softVersion
                .LoadId = strLoadId
                .UrlId = strUrlId
                .IsSingleThread = False
                ' Parsed into a key-to-value dictionary; an empty cookie string gives an empty
                ' dictionary.
                .Cookies = CheckDownloadClass.GetCookieDictionary(strCookie)
                .SourceUrl = strSourceUrl
                ' The save folder is always the configured software download folder, whatever the
                ' source.
                .SavePath = IniSettingCommon.GetDownloadSoftFolder()
                .Type = ResourceType.Software
                .Class = ResourceClass.Software
                .Category = strCategory
                ' Family sharing overrides the requested source, except for ObroTor tasks, which
                ' keep their source.
                If isFamilySharing AndAlso taskSource <> TaskSource.ObroTor Then
                    .Source = TaskSource.FamilySharingDownload
                Else
                    .Source = taskSource
                End If

            End With

            ' An empty softName falls back to softSKU. A Nothing softName throws here, and the
            ' object built above is still returned with no Name set. Example: name "Demo", version
            ' "1.2" gives "Demo_v1.2.apk".
            Dim strNewName As String = IIf(softName.Length = 0, softSKU, softName)
            If strNewName.Length > 0 Then
                If softVersion.Length > 0 Then
                    strNewName = strNewName & String.Format("_v{0}", softVersion)
                End If

                ' The check runs after the version is added, and it ignores case. "game.APK" with
                ' version "2" becomes "game.APK_v2.apk", while "game.APK" with no version stays as
                ' it is.
                If Not strNewName.ToLower().EndsWith(".apk") Then
                    strNewName = strNewName & ".apk"
                End If

            End If

            '如果名称为空，则从url中读取
            If strNewName.Length = 0 Then
                Dim uri As New Uri(newDownloadInfo.Url)
                strNewName = System.IO.Path.GetFileName(uri.AbsolutePath)
            End If

            ' Percent-escapes are decoded, so "my%20app.apk" becomes "my app.apk".
            newDownloadInfo.Name = System.Web.HttpUtility.UrlDecode(strNewName)
        Catch ex As Exception
            ' Every failure is only logged, so callers must check for Nothing or a missing Name.
            Common.LogException(ex.ToString())
        End Try

        Return newDownloadInfo
    End Function

    ''' <summary>
    ''' 将字符串转换成字典
    ''' </summary>
    ''' <param name="strCookie">字符串（KEY1=VALUE1;KEY2=VALUE2)</param>
    ''' <returns>字典</returns>
    Private Shared Function GetCookieDictionary(ByVal strCookie As String) As Dictionary(Of String, String)
        ' Always a new dictionary, so the caller never gets Nothing.
        Dim cookies As New Dictionary(Of String, String)

        If String.IsNullOrEmpty(strCookie) Then
            Return cookies
        End If

        '分割cookies中的单独条目
        Dim arrSplitCookieItems() As String = strCookie.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)

        If arrSplitCookieItems Is Nothing Then
            Return cookies
        End If

        Dim arrSplitCookieItem() As String
        arrSplitCookieItem = Nothing

        ' Example: "a=1; b=2;c;d=x=y; a=9" gives {a:1, b:2}. "c" has one part and "d=x=y" has
        ' three, so both are dropped, and the second "a" is a duplicate.
        For i As Integer = 0 To arrSplitCookieItems.Length - 1
            '分割单条内容为KEY VALUE形式
            arrSplitCookieItem = arrSplitCookieItems(i).Split(New Char() {"="c}, StringSplitOptions.RemoveEmptyEntries)

            '最终结果只有2个元素才行，KEY1=VALUE1
            If arrSplitCookieItem IsNot Nothing AndAlso arrSplitCookieItem.Length = 2 Then
                ' The first occurrence of a trimmed key wins. Keys are compared case-sensitively,
                ' so "A" and "a" are both kept. An item like "=v" splits to one part and is
                ' skipped.
                If Not cookies.ContainsKey(arrSplitCookieItem(0).Trim) Then
                    cookies.Add(arrSplitCookieItem(0).Trim, arrSplitCookieItem(1).Trim)
                End If
            End If
        Next

        Return cookies
    End Function
End Class
