' Builds the top-level folder entries shown in the file list view for a connected device, picking
' which folders appear from whether the device is jailbroken and whether certain device folders
' exist. Each Show or StartShow method fills a local list through CreateListviewItem and then runs
' the same refresh sequence: rebuild the tree, start image display, add the items, update the
' buttons and the item count, and, in large-icon view, queue a thumbnail update. StartShowProfile
' instead selects the item whose Name equals strPkgName. The caption fields and mDataFolder are
' only read here.
Partial Public Class frmFile
    Inherits frmFileBase

    ''' <summary>
    ''' Path given to the single "Data" item that StartShowAllFiles shows when the device is not
    ''' jailbroken.
    ''' </summary>
    Private mDataFolder As String
    ''' <summary>
    ''' Key that StartShowProfile compares with each item's Name to choose the item to select.
    ''' </summary>
    Private strPkgName As String
    ''' <summary>
    ''' Caption texts used as the display text of the folder items built below.
    ''' </summary>
    Private DeviceText As String
    Private InstallousText As String
    Private CydiaInstallText As String
    Private UserApplictionText As String
    Private SystemApplictionText As String
    Private FrameworkText As String

    ''' <summary>
    ''' Selects and scrolls to the list item whose Name matches strPkgName.
    ''' </summary>
    Private Sub StartShowProfile()

        ' The ListView must be touched on its owner thread, so a call from another thread re-runs
        ' this method there; Exit Sub stops the original call from running it a second time.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf StartShowProfile))
            Exit Sub
        End If

        ' If no item has that key, nothing is deselected. Otherwise items before the match are
        ' deselected, and the loop stops at the match, so later items keep their selection state.
        If mListView.Items.ContainsKey(strPkgName) Then
            For Each item As ListViewItem In mListView.Items
                If item.Name = strPkgName Then
                    item.Selected = True
                    item.EnsureVisible()
                    Exit Sub
                Else
                    item.Selected = False
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The final count depends on the device. A jailbroken device with the software child node and
    ''' both optional folders gives 9 items: software, blank, framework, Installous, Cydia, user,
    ''' system, media and other files. A non-jailbroken device without the node gives 3.
    ''' </summary>
    Private Sub ShowInstallatePackage()

        Dim mlist As New List(Of ListViewItem)

        Dim item As ListViewItem = Nothing

        Dim itemCount As Integer = 4

        ' The outer check guards the inner lookup, which would fail on a missing parent node.
        If tvwLeft.Nodes.Item("SoftwareNode") Is Nothing = False Then

            If tvwLeft.Nodes.Item("SoftwareNode").Nodes.Item("") Is Nothing = False Then

                item = Me.CreateListviewItem("", "", New String() {"", "", "", "", ""}, "")

                mlist.Add(item)
            End If

        End If

        item = Me.CreateListviewItem("", "", New String() {"", "", "", "", ""}, "")

        mlist.Add(item)

        If mDevice.Jailbreaked Then

            itemCount = 4

            item = CreateListviewItem(FrameworkText, "framework", New String() {"", "", "", "", ""}, "")

            mlist.Add(item)

            ' These folder entries are added only when the folder exists on the device.
            If mDevice.Exists(mDevice.iPath.InstallousFolder) Then
                item = CreateListviewItem(InstallousText, "InstallousBackFolder", New String() {"", "", "", "", ""}, mDevice.iPath.InstallousFolder)

                mlist.Add(item)

                itemCount += 1
            End If

            If mDevice.Exists(mDevice.iPath.CydiaInstallFolder) Then
                item = CreateListviewItem(CydiaInstallText, "InstallousFolder", New String() {"", "", "", "", ""}, mDevice.iPath.CydiaInstallFolder)

                mlist.Add(item)

                itemCount += 1
            End If

            item = CreateListviewItem(UserApplictionText, "user", New String() {"", "", "", "", ""}, mDevice.iPath.UserApplictionFolder)

            mlist.Add(item)

            item = CreateListviewItem(SystemApplictionText, "system", New String() {"", "", "", "", ""}, mDevice.iPath.SystemApplictionFolder)

            mlist.Add(item)

            item = CreateListviewItem("", "", New String() {"", "", "", "", ""}, mDevice.iPath.MediaFolder)

            mlist.Add(item)
        Else
            item = CreateListviewItem(UserApplictionText, "user", New String() {"", "", "", "", ""}, "")

            mlist.Add(item)
        End If

        item = Me.CreateListviewItem(GetOtherFilesText(), "", New String() {"", "", "", "", ""}, "")

        mlist.Add(item)

        ' The count passed on is the number of items actually built, so the earlier increments do
        ' not change what is shown.
        itemCount = mlist.Count

        ' The tree is rebuilt before the items are added, and the button and count updates run
        ' after, so they see the new list contents.
        Me.CreateTreeView()

        Me.StartShowImage(mListView)

        AddItemToListView(mListView, mlist, False)

        Me.UpdateShowButtonStatus("")

        Me.UpdateButtonStatus()

        Me.UpdateListViewItemCount(itemCount)

        If mViewStyle = View.LargeIcon Then

            ' BeginInvoke queues the thumbnail pass to run after the current handler returns, when
            ' the items are already in the list.
            Me.BeginInvoke(New UpdateThumbnailHandler(AddressOf Me.UpdateThumbnailOther), New Object() {mListView})

        End If

    End Sub

    ''' <summary>
    ''' Shows the optional software item plus one item for the device root folder, so the count is 1
    ''' or 2.
    ''' </summary>
    Private Sub ShowDevicePackage()

        Dim item As ListViewItem = Nothing

        Dim mlist As New List(Of ListViewItem)

        Dim itemCount As Integer = 4

        If tvwLeft.Nodes.Item("SoftwareNode") Is Nothing = False Then

            If tvwLeft.Nodes.Item("SoftwareNode").Nodes.Item("") Is Nothing = False Then

                item = CreateListviewItem("", "softwarefolder", New String() {"", "", "", "", ""}, "")

                mlist.Add(item)
            End If

        End If

        item = Me.CreateListviewItem(DeviceText, "devices", New String() {"", "", "", "", ""}, mDevice.iPath.RootFolder)

        mlist.Add(item)

        itemCount = mlist.Count

        Me.CreateTreeView()

        Me.StartShowImage(mListView)

        AddItemToListView(mListView, mlist, False)

        Me.UpdateShowButtonStatus("")

        Me.UpdateButtonStatus()

        Me.UpdateListViewItemCount(itemCount)

        If mViewStyle = View.LargeIcon Then

            Me.BeginInvoke(New UpdateThumbnailHandler(AddressOf Me.UpdateThumbnailOther), New Object() {mListView})

        End If

    End Sub

    ''' <summary>
    ''' Jailbroken devices get framework, user and system items, plus Installous and Cydia items
    ''' when those folders exist: 3 to 5 items in all. Other devices get only the "Data" item.
    ''' </summary>
    Private Sub StartShowAllFiles()

        Dim mlistItem As ListViewItem = Nothing

        Dim mlist As New List(Of ListViewItem)

        Dim itemCount As Integer = 4

        If mDevice.Jailbreaked Then
            mlistItem = CreateListviewItem(FrameworkText, "framework", New String() {"", "", "", "", ""}, "")
            mlist.Add(mlistItem)

            If mDevice.Exists(mDevice.iPath.InstallousFolder) Then
                mlistItem = CreateListviewItem(InstallousText, "InstallousBackFolder", New String() {"", "", "", "", ""}, mDevice.iPath.InstallousFolder)
                mlist.Add(mlistItem)
                itemCount += 1
            End If

            If mDevice.Exists(mDevice.iPath.CydiaInstallFolder) Then
                mlistItem = CreateListviewItem(CydiaInstallText, "InstallousFolder", New String() {"", "", "", "", ""}, mDevice.iPath.CydiaInstallFolder)
                mlist.Add(mlistItem)
                itemCount += 1
            End If

            mlistItem = CreateListviewItem(UserApplictionText, "user", New String() {"", "", "", "", ""}, mDevice.iPath.UserApplictionFolder)
            mlist.Add(mlistItem)

            mlistItem = CreateListviewItem(SystemApplictionText, "system", New String() {"", "", "", "", ""}, mDevice.iPath.SystemApplictionFolder)
            mlist.Add(mlistItem)
        Else
            mlistItem = CreateListviewItem(UserApplictionText, "Data", New String() {"", "", "", "", ""}, mDataFolder)
            mlist.Add(mlistItem)
        End If

        itemCount = mlist.Count

        Me.CreateTreeView()

        Me.StartShowImage(mListView)

        AddItemToListView(mListView, mlist, False)

        Me.UpdateShowButtonStatus("")

        Me.UpdateButtonStatus()
        Me.UpdateListViewItemCount(itemCount)

        If mViewStyle = View.LargeIcon Then

            Me.BeginInvoke(New UpdateThumbnailHandler(AddressOf Me.UpdateThumbnailOther), New Object() {mListView})

        End If

    End Sub

    ''' <summary>
    ''' Shows the media folder item only on a jailbroken device, always followed by the other-files
    ''' item, giving a count of 2 or 1.
    ''' </summary>
    Private Sub ShowMediaPackage()

        Dim mlistItem As ListViewItem = Nothing

        Dim mlist As New List(Of ListViewItem)

        Dim itemCount As Integer = 0

        If mDevice.Jailbreaked Then
            mlistItem = CreateListviewItem("", "", New String() {"", "", "", "", ""}, mDevice.iPath.MediaFolder)
            mlist.Add(mlistItem)
        End If

        mlistItem = CreateListviewItem(GetOtherFilesText(), "", New String() {"", "", "", "", ""}, "")
        mlist.Add(mlistItem)

        itemCount = mlist.Count

        Me.CreateTreeView()

        Me.StartShowImage(mListView)

        AddItemToListView(mListView, mlist, False)

        Me.UpdateShowButtonStatus("")

        Me.UpdateButtonStatus()

        Me.UpdateListViewItemCount(itemCount)

        If mViewStyle = View.LargeIcon Then

            Me.BeginInvoke(New UpdateThumbnailHandler(AddressOf Me.UpdateThumbnailOther), New Object() {mListView})

        End If

    End Sub

End Class
