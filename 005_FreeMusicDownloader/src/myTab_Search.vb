' Runs song searches on background threads and shows the results as a panel of mySearchItem rows
' that can be checked, listened to, or queued for download. Search starts a thread with the key,
' and threadSearch marshals the result array back through Invoke into Do_Something, which rebuilds
' the panel and then closes the loading overlay. Listening works the same way: ListenMP3 resolves
' the item's file URL on a worker thread and hands the item back to Do_Something, which feeds the
' Player. The flag checkedBoxBysearchItem couples the per-item check handler with the select-all
' box so that they do not drive each other.
Imports System.Threading
Imports GarvoVia.ZenvitorMP3

Public Class myTab_Search
    ''' <summary>
    ''' Very light tint used for every other result row.
    ''' </summary>
    Private colorCross As Color = Color.FromArgb(245, 250, 255)
    ''' <summary>
    ''' True only while eventSearchItemCheckedChanged is syncing ckbCheckedAll, so its
    ''' CheckedChanged handler skips re-applying the box to all items.
    ''' </summary>
    Private checkedBoxBysearchItem As Boolean = False

#Region "变量 属性 构造函数"
    Public Property Player As MyPlayer = Nothing
    Private _SearchKey As String = ""
#End Region

#Region "方法"
    ''' <summary>
    ''' Re-lays out the labels after their text changes, because their widths depend on the
    ''' language.
    ''' </summary>
    Public Sub ChangeLanguageText()
        Try
            Me.treeviewSearch.ChangeText()
            Me.llDownload.Text = Lang.TabSearch_AddToDownload
            Me.lblTotalSearchCount.Text = Lang.TabSearch_SearchResults & ": " & Me.pSearch.Controls.Count
            Me.llDownload.Left = ckbCheckedAll.Left + ckbCheckedAll.Width
            ' Right-aligns the count label 3 pixels from pControl's right edge. Load and
            ' search_completed repeat this after each text change.
            Me.lblTotalSearchCount.Left = Me.pControl.Width - lblTotalSearchCount.Width - 3
            lblLoading.Text = Lang.commSearching
            lblLoading.Left = (pLoading.Width - lblLoading.Width) / 2
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
#End Region


#Region "事件 Event"
    ''' <summary>
    ''' Both download controls start disabled until results arrive and items are checked.
    ''' </summary>
    Private Sub myTab_Search_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Me.lblTotalSearchCount.Visible = True
            Me.lblTotalSearchCount.Left = Me.pControl.Width - lblTotalSearchCount.Width - 3
            Me.llDownload.Enabled = False
            Me.ckbCheckedAll.Enabled = False
        Catch ex As Exception
            Log(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Assumes every control in pSearch is a mySearchItem, since the For Each casts each one. It
    ''' returns 0 on an empty panel.
    ''' </summary>
    Private Function getCheckedItemsCount() As Integer
        Dim checkedCount As Integer = 0
        For Each item As mySearchItem In pSearch.Controls
            If item.Checked = True Then
                checkedCount += 1
            End If
        Next
        Return checkedCount
    End Function
#End Region

#Region "Do Something"
    Private Delegate Sub delegateDoSomething(ByVal ActionType As String, ByVal Args As Object)
    ''' <summary>
    ''' Invoke needs a delegate, so this instance is how the worker threads run Do_Something on the
    ''' UI thread.
    ''' </summary>
    Private DoSomething As delegateDoSomething = New delegateDoSomething(AddressOf Me.Do_Something)
    ''' <summary>
    ''' Single UI-thread dispatcher keyed by action string. Unknown actions are ignored.
    ''' </summary>
    Private Sub Do_Something(ByVal ActionType As String, ByVal Args As Object)
        Try
            Select Case ActionType
                Case "add_search_results_into_panel"
                    Dim mp3Array As Mp3Info() = Args
                    With pSearch
                        ' Nothing keeps the old rows and shows a message. An empty array clears
                        ' the panel, adds no rows and shows no message.
                        If Not mp3Array Is Nothing Then
                            .SuspendLayout()
                            ' The old rows are copied out before Clear so each can be disposed
                            ' after it has left the collection.
                            Dim oldItems(.Controls.Count - 1) As Control
                            .Controls.CopyTo(oldItems, 0)
                            .Controls.Clear()
                            For Each oldItem As Control In oldItems
                                oldItem.Dispose()
                            Next
                            Dim forList As Integer = 0
                            Dim msearchItem As mySearchItem() = Nothing
                            ' Walks the results backwards, so the last Mp3Info becomes the first
                            ' row added. forList counts rows in adding order.
                            For i As Integer = mp3Array.Length - 1 To 0 Step -1
                                ' The array grows by one slot per result. It stays Nothing when
                                ' there are no results, which the AddRange guard relies on.
                                ReDim Preserve msearchItem(forList)
                                msearchItem(forList) = New mySearchItem(mp3Array(i))
                                With msearchItem(forList)
                                    AddHandler .eventDownloadSearchItem, AddressOf eventDownloadSearchItem
                                    AddHandler .eventListenSearchItem, AddressOf eventListenSearchItem
                                    AddHandler .eventCheckedChanged, AddressOf eventSearchItemCheckedChanged
                                    ' A nonzero remainder counts as True. With three results, rows
                                    ' 0 and 2 are transparent and row 1 gets colorCross.
                                    If forList Mod 2 Then     '遍历的是偶数
                                        .BackgroundColor = colorCross
                                    Else
                                        .BackgroundColor = Color.Transparent
                                    End If
                                End With
                                forList += 1
                            Next
                            If msearchItem IsNot Nothing Then .Controls.AddRange(msearchItem)
                            .ResumeLayout()
                        Else
                            Msgbox.Show(Lang.TabSearch_NoMusic, MsgBoxStyle.Critical, True, False)
                        End If
                    End With

                ' Runs after the panel is rebuilt, so the count reflects the new rows.
                Case "search_completed"
                    Me.lblTotalSearchCount.Text = Lang.TabSearch_SearchResults & ": " & Me.pSearch.Controls.Count
                    Me.lblTotalSearchCount.Left = Me.pControl.Width - lblTotalSearchCount.Width - 3
                    ' Clears the key only after the worker thread has used its own copy.
                    SearchKey = ""
                    pLoading.Visible = False
                Case "listen_search_item"
                    Dim searchItem As mySearchItem = Args
                    ' By the time this runs, ListenMP3 has filled fileUrl on the item where it was
                    ' empty.
                    With Player()
                        .mediaFrom = PlayAudioFrom.Search
                        .mediaTitle = searchItem.Title
                        .mediaURL = searchItem.fileUrl
                        .Play()
                    End With
            End Select
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
#End Region

#Region "mySearchItem Events"
    ''' <summary>
    ''' The trial gate runs first. When unregistered with no days left, the download goes ahead only
    ''' if the reminder dialog returns OK.
    ''' </summary>
    Private Sub eventDownloadSearchItem(ByVal searchItem As mySearchItem)
        Try
            If Not Reg.Registered AndAlso Reg.DaysLeft <= 0 Then
                frmTrialVersionReminder.Owner = frmMain
                If frmTrialVersionReminder.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            End If

            If frmMain.tabControl.tabDownload.AddToDownload(searchItem.MP3SearchInfo) = True Then
                ' The item is marked only when the download tab accepts it.
                searchItem.isDownloading = True
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps at most one item in the listening state, then resolves its URL off the UI thread so
    ''' the form stays responsive.
    ''' </summary>
    Private Sub eventListenSearchItem(ByVal searchItem As mySearchItem)
        Try
            searchItem.isListing = True

            pSearch.SuspendLayout()
            For Each item As mySearchItem In pSearch.Controls
                If item IsNot searchItem Then
                    item.isListing = False
                End If
            Next
            pSearch.ResumeLayout()

            Dim myListenMP3 = New ListenMP3(searchItem)
            With myListenMP3
                ' The event is raised on the worker thread, which is why eventGetMP3UrlCompleted
                ' goes through Invoke.
                AddHandler .eventGetMP3UrlCompleted, AddressOf eventGetMP3UrlCompleted
            End With
            Dim thread As Thread = New Thread(AddressOf myListenMP3.Start)
            thread.Start()
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub eventSearchItemCheckedChanged(ByVal searchItem As mySearchItem)
        Try
            Me.checkedBoxBysearchItem = True

            Dim checkedCount As Integer = getCheckedItemsCount()
            ' Example with five items. None checked disables download and clears select-all. Three
            ' checked enables download with select-all cleared. All five checked sets select-all.
            If checkedCount = 0 Then
                Me.llDownload.Enabled = False
                Me.ckbCheckedAll.Checked = False
            Else
                Me.llDownload.Enabled = True
                If checkedCount = Me.pSearch.Controls.Count Then
                    Me.ckbCheckedAll.Checked = True
                Else
                    Me.ckbCheckedAll.Checked = False
                End If
            End If

            Me.checkedBoxBysearchItem = False
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

#Region "ListenMP3"
    ''' <summary>
    ''' Wraps one item so its URL lookup can run as a parameterless thread start.
    ''' </summary>
    Public Class ListenMP3
        Delegate Sub eventGetMP3UrlCompletedEventHandler(ByVal searchItem As mySearchItem)
        Event eventGetMP3UrlCompleted As eventGetMP3UrlCompletedEventHandler
        Private _searchItem As mySearchItem
        Sub New(ByVal searchItem As mySearchItem)
            _searchItem = searchItem
        End Sub
        Public Sub Start()
            Try
                ' The URL is looked up only once, then kept on the item. A later listen of the
                ' same item skips the network call.
                If _searchItem.fileUrl = "" Then
                    Dim getmp3Url = New GarvoVia.ZenvitorMP3.GetMp3Info
                    _searchItem.fileUrl = getmp3Url.getFileUrl(_searchItem.linkUrl)
                End If
                ' This is raised only if the lookup did not throw. On failure the exception is
                ' logged and nothing plays.
                RaiseEvent eventGetMP3UrlCompleted(_searchItem)
            Catch ex As Exception
                Log(ex.ToString)
            End Try

        End Sub
    End Class
#End Region

    Private Sub eventGetMP3UrlCompleted(ByVal searchItem As mySearchItem)
        ' Invoke blocks this worker thread until playback has been set up on the UI thread.
        Invoke(DoSomething, "listen_search_item", searchItem)
    End Sub

#End Region

#Region "搜索"
    Public Property SearchKey() As String
        Get
            Return _SearchKey
        End Get
        Set(value As String)
            ' Nothing is stored as an empty string, so Search can call Replace without a null
            ' check.
            If value Is Nothing Then
                _SearchKey = ""
            Else
                _SearchKey = value
            End If
        End Set
    End Property

    Public Sub Search()
        Try
            ' Spaces and ampersands both become "+". For example, "hello world & more" becomes
            ' "hello+world+++more".
            SearchKey = SearchKey.Replace(" "c, "+"c).Replace("&", "+")
            ' Rejects the input-prompt placeholder, transformed the same way, so the prompt text
            ' itself is never searched.
            If SearchKey Is Nothing OrElse SearchKey = Lang.commInputKeywords.Replace(" "c, "+"c) Then
                Msgbox.Show(Lang.commInputKeywords, MsgBoxStyle.Critical, False, False)
                Exit Sub
            End If

            ' The worker thread is handed SearchKey as it is now, since search_completed resets
            ' SearchKey to "" afterwards.
            Dim newThread As Thread = New Thread(AddressOf Me.threadSearch)
            newThread.Start(SearchKey)
            ' The overlay is hidden again by search_completed. If threadSearch throws, neither
            ' Invoke runs and the overlay stays.
            Me.pLoading.Visible = True
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The key arrives as Object because ParameterizedThreadStart only passes Object.
    ''' </summary>
    Private Sub threadSearch(ByVal key As Object)
        Try
            Dim SearchMp3 = New SearchMp3
            Dim mp3Array As Mp3Info() = SearchMp3.Search(key)
            ' The two Invokes run in order: the panel is rebuilt before the count label reads the
            ' panel's control count.
            Invoke(DoSomething, "add_search_results_into_panel", mp3Array)
            Invoke(DoSomething, "search_completed", Nothing) ' 搜索完成
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Clicking a keyword in the tree searches for it at once.
    ''' </summary>
    Private Sub treeviewSearch_KeyWordClick(ByVal keyword As String) Handles treeviewSearch.KeyWordClick
        SearchKey = keyword
        Search()
    End Sub

    Private Sub ckbCheckedAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbCheckedAll.CheckedChanged
        Try
            ' Applies the box to all items only when the user toggled it, not when
            ' eventSearchItemCheckedChanged set it.
            If checkedBoxBysearchItem = False Then
                With pSearch
                    .SuspendLayout()
                    For Each setItem As mySearchItem In .Controls
                        setItem.Checked = ckbCheckedAll.Checked
                    Next
                    .ResumeLayout()

                    Me.llDownload.Enabled = (getCheckedItemsCount() > 0)
                End With
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Queues every checked item after a single trial check, instead of one dialog per item.
    ''' </summary>
    Private Sub llDownload_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDownload.LinkClicked
        Try
            With pSearch
                If getCheckedItemsCount() > 0 Then
                    If Not Reg.Registered AndAlso Reg.DaysLeft <= 0 Then
                        frmTrialVersionReminder.Owner = frmMain
                        If frmTrialVersionReminder.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                            Exit Sub
                        End If
                    End If
                    For Each item As mySearchItem In .Controls
                        If item.Checked Then
                            ' Accepted items get a bold 8-point title and are unchecked. Rejected
                            ' ones stay checked so they can be retried.
                            If frmMain.tabControl.tabDownload.AddToDownload(item.MP3SearchInfo) = True Then
                                Dim newFont As Font = New Font(pSearch.Font.FontFamily, 8, FontStyle.Bold)
                                item.lblTitle.Font = newFont    '加粗
                                item.Checked = False
                            End If
                        End If
                    Next
                End If

                ' Recomputed even when nothing was checked, so the link reflects whatever stays
                ' checked.
                Me.llDownload.Enabled = (getCheckedItemsCount() > 0)
            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Select-all becomes usable once any row is added. Nothing in this control disables it again.
    ''' </summary>
    Private Sub pSearch_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles pSearch.ControlAdded
        Me.ckbCheckedAll.Enabled = True
    End Sub

End Class
