Imports System.Drawing
Imports FreeMusicDownloader

''' <summary>
''' The search tab's jobs through the main window's controls: searching from the search bar, the
''' top-10 lists, listening to a result and downloading results. Each test puts the window back:
''' the tab it was on, no result rows, the keyword prompt.
''' </summary>
Public Class SearchTabTests
    Implements IDisposable

    Private ReadOnly tabSearch As myTab_Search
    Private ReadOnly shownTab As Tab

    Public Sub New()
        tabSearch = OnUI(Function() Main.tabControl.tabSearch)
        shownTab = OnUI(Function() Main.tabControl.currentTab)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUI(Sub()
                 tabSearch.pSearch.Controls.Clear()
                 tabSearch.ckbCheckedAll.Checked = False
                 tabSearch.ChangeLanguageText()
                 Main.mySearch1.txtKey.Text = Lang.commInputKeywords
                 Main.tabControl.ChangeTab(shownTab, True)
             End Sub)
    End Sub

    ''' <summary>Types the words into the search bar and presses Enter, or the search button.</summary>
    Private Shared Sub Type(ByVal words As String, ByVal pressEnter As Boolean)
        Main.mySearch1.txtKey.Text = words
        If pressEnter Then
            Raise(Main.mySearch1.txtKey, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Else
            Raise(Main.mySearch1.btnSearch.lblTitle, "OnClick", EventArgs.Empty)
        End If
    End Sub

    Private Sub WaitForSearch()
        WaitOnUI(Function() Not tabSearch.pLoading.Visible, "the search to end")
    End Sub

    ''' <summary>The result rows, top to bottom.</summary>
    Private Function Rows() As mySearchItem()
        Return OnUI(Function() tabSearch.pSearch.Controls.Cast(Of mySearchItem).OrderBy(Function(r) r.Top).ToArray())
    End Function

    Private Sub Search(ByVal words As String)
        OnUI(Sub() Type(words, True))
        WaitForSearch()
    End Sub

    ''' <summary>Drags the mouse over the panel between two of its points, as to select rows.</summary>
    Private Shared Sub Drag(ByVal panel As myPanel, ByVal from As Point, ByVal [to] As Point)
        Cursor.Position = panel.PointToScreen(from)
        Raise(panel, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, from.X, from.Y, 0))
        Cursor.Position = panel.PointToScreen([to])
        Raise(panel, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, [to].X, [to].Y, 0))
        Raise(panel, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, [to].X, [to].Y, 0))
    End Sub

    ''' <summary>The titles of the downloads of the search "neon avenue" in the download tab.</summary>
    Private Shared Function Downloads() As String()
        Return OnUI(Function() Main.tabControl.tabDownload.pDownload.Controls.Cast(Of myDownloadItem).Select(Function(d) d.Title).
                        Where(Function(t) t.StartsWith("Neon Avenue")).OrderBy(Function(t) t).ToArray())
    End Function

    ''' <summary>Lets the downloads of the search "neon avenue" end and takes them out of the download tab.</summary>
    Private Shared Sub RemoveDownloads()
        Dim panel As myPanel = OnUI(Function() Main.tabControl.tabDownload.pDownload)
        Dim mine As Func(Of myDownloadItem()) = Function() panel.Controls.Cast(Of myDownloadItem).Where(Function(d) d.Title.StartsWith("Neon Avenue")).ToArray()
        WaitOnUI(Function() mine().All(Function(d) d.DownloadStatus = DownloadStatus.Complete OrElse d.DownloadStatus = DownloadStatus.Error), "the downloads to end")
        OnUI(Sub()
                 For Each d As myDownloadItem In mine()
                     panel.Controls.Remove(d)
                     d.Dispose()
                 Next
             End Sub)
    End Sub

    ''' <summary>
    ''' Clicks, waits for the trial reminder, sees that nothing was queued meanwhile, cancels it
    ''' and waits for the click to end.
    ''' </summary>
    Private Shared Sub ClickAndCancelReminder(ByVal click As Action)
        Dim clicked As IAsyncResult = Main.BeginInvoke(click)
        WaitOnUI(Function() Application.OpenForms.OfType(Of frmTrialVersionReminder)().Any(Function(f) f.Visible), "the trial reminder")
        Assert.Empty(Downloads())
        OnUI(Sub() Application.OpenForms.OfType(Of frmTrialVersionReminder)().First().DialogResult = DialogResult.Cancel)
        Main.EndInvoke(clicked)
    End Sub

    <Fact>
    Public Sub SearchingFromTheBarFillsRowsAndTheCount()
        Search("neon avenue")
        Assert.Equal({"Neon Avenue - City Lights", "Neon Avenue - Midnight Drive"}, Rows().Select(Function(r) r.Title))
        OnUI(Sub()
                 Assert.True(tabSearch.Visible)
                 Assert.Equal(Lang.TabSearch_SearchResults & ": 2", tabSearch.lblTotalSearchCount.Text)
                 Assert.True(tabSearch.ckbCheckedAll.Enabled)
                 Assert.False(tabSearch.llDownload.Enabled)
             End Sub)
        ' The button searches too, and a new search's rows take the place of the last one's.
        OnUI(Sub() Type("los caminos", False))
        WaitForSearch()
        Assert.Equal(5, Rows().Length)
        Assert.All(Rows(), Sub(r) Assert.StartsWith("Los Caminos - ", r.Title))
        Assert.Equal(Lang.TabSearch_SearchResults & ": 5", OnUI(Function() tabSearch.lblTotalSearchCount.Text))
    End Sub

    <Fact>
    Public Sub SearchWithoutMatchShowsTheNoResultTextAndThePromptSearchesNothing()
        OnUI(Sub() Type("nothing like this", True))
        Assert.Equal(Lang.TabSearch_NoMusic, CloseMessage())
        WaitForSearch()
        Assert.Empty(Rows())
        Assert.Equal(Lang.TabSearch_SearchResults & ": 0", OnUI(Function() tabSearch.lblTotalSearchCount.Text))
        ' The box still holding its prompt asks for words instead.
        Main.BeginInvoke(New MethodInvoker(Sub() Type(Lang.commInputKeywords, True)))
        Assert.Equal(Lang.commInputKeywords, CloseMessage())
        Assert.False(OnUI(Function() tabSearch.pLoading.Visible))
    End Sub

    <Fact>
    Public Sub TopTenListsFillFromTheFeedsAndAClickSearchesItsWord()
        Dim songs As XPExplorerBar.Expando = OnUI(Function() tabSearch.treeviewSearch.Expando_Top_Songs)
        Dim albums As XPExplorerBar.Expando = OnUI(Function() tabSearch.treeviewSearch.Expando_Top_Albums)
        ' The lists are fetched as the window starts.
        WaitOnUI(Function() songs.Items.Count > 0 AndAlso albums.Items.Count > 0, "the top-10 lists")
        Dim songItems As XPExplorerBar.TaskItem() = OnUI(Function() songs.Items.Cast(Of XPExplorerBar.TaskItem).ToArray())
        Assert.Equal(WebStandIn.Catalogue.Songs.Take(10).Select(Function(s) s.Title), songItems.Select(Function(i) i.Text))
        Assert.Equal("Midnight Drive - Neon Avenue", songItems(3).Tag)
        Assert.Equal({"Open Fields", "After Dark", "Seasons", "Tierra", "Low Tide"}, OnUI(Function() albums.Items.Cast(Of Control).Select(Function(i) i.Text).ToArray()))
        Assert.True(File.Exists(Config.file_xml_Top10_Songs))
        OnUI(Sub()
                 Main.tabControl.ChangeTab(Tab.Search, True)
                 songItems(3).PerformClick()
             End Sub)
        WaitForSearch()
        Assert.Equal({"Neon Avenue - Midnight Drive"}, Rows().Select(Function(r) r.Title))
        ' An album's click, in the list opened by its header, searches its name, which finds its songs.
        OnUI(Sub()
                 albums.Expand()
                 albums.Items.Cast(Of XPExplorerBar.TaskItem)().First().PerformClick()
             End Sub)
        WaitForSearch()
        Assert.Equal({"The Quiet Hills - Morning Light", "The Quiet Hills - River Song"}, Rows().Select(Function(r) r.Title).OrderBy(Function(t) t))
    End Sub

    <Fact>
    Public Sub ListeningToAResultPlaysTheFileBehindItsLink()
        Dim player As MyPlayer = OnUI(Function() Main.mySearch1.ctlPlayer)
        Search("los caminos")
        Dim row As mySearchItem = Rows()(1)
        Assert.Equal("", row.fileUrl)
        Try
            OnUI(Sub() ClickLink(row.llListen))
            ' The goear row's link gives the file through the site's tracker; the player reads its length.
            WaitOnUI(Function() player.wmpPlayer.URL = "http://www.goear.com/songs/8.mp3" AndAlso player.DurationSeconds = 4, "the song to play")
            Assert.Equal("http://www.goear.com/songs/8.mp3", row.fileUrl)
            Assert.Equal(PlayAudioFrom.Search, player.mediaFrom)
            Assert.Equal({False, True, False, False, False}, Rows().Select(Function(r) r.isListing))
        Finally
            OnUI(AddressOf player.Stop)
        End Try
    End Sub

    <Fact>
    Public Sub DownloadingARowOrTheRowsDraggedOverPutsEachIntoTheDownloadTabOnce()
        Search("neon avenue")
        Dim found As mySearchItem() = Rows()
        Try
            OnUI(Sub() ClickLink(found(0).llDownload))
            Assert.Equal({"Neon Avenue - City Lights"}, Downloads())
            Assert.True(OnUI(Function() found(0).isDownloading AndAlso Not found(0).llDownload.Enabled))
            ' Dragging from below the rows up to the first checks both.
            OnUI(Sub() Drag(tabSearch.pSearch, New Point(40, tabSearch.pSearch.Height - 5), New Point(10, found(0).Top + 5)))
            Assert.Equal({True, True}, OnUI(Function() found.Select(Function(r) r.Checked).ToArray()))
            Assert.True(OnUI(Function() tabSearch.llDownload.Enabled))
            OnUI(Sub() ClickLink(tabSearch.llDownload))
            Assert.Equal({"Neon Avenue - City Lights", "Neon Avenue - Midnight Drive"}, Downloads())
            ' The row already in the list stays checked.
            Assert.Equal({True, False}, OnUI(Function() found.Select(Function(r) r.Checked).ToArray()))
        Finally
            RemoveDownloads()
        End Try
    End Sub

    <Fact>
    Public Sub WithTheTrialOverTheReminderShowsBeforeAnyDownload()
        Search("neon avenue")
        Dim found As mySearchItem() = Rows()
        Trial.StartedDaysAgo(10)
        Try
            ClickAndCancelReminder(Sub() ClickLink(found(0).llDownload))
            OnUI(Sub() found(1).Checked = True)
            Assert.True(OnUI(Function() tabSearch.llDownload.Enabled))
            ClickAndCancelReminder(Sub() ClickLink(tabSearch.llDownload))
            Assert.Empty(Downloads())
            Assert.False(found(0).isDownloading)
            Assert.True(OnUI(Function() found(1).Checked))
        Finally
            Trial.StartedDaysAgo(0)
        End Try
    End Sub
End Class
