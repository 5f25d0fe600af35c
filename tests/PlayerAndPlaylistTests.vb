Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports FreeMusicDownloader

''' <summary>
''' The player in the search bar and the play tab's playlists, driven through their own controls
''' in the main window, with tones made by ffmpeg as the music.
''' </summary>
Public Class PlayerAndPlaylistTests
    Implements IDisposable

    Private ReadOnly playTab As myTab_Playlist
    Private ReadOnly tree As myTreeview_Playlist
    Private ReadOnly player As MyPlayer
    Private ReadOnly shownTab As Tab
    Private ReadOnly shownPlaylist As XPExplorerBar.TaskItem
    Private ReadOnly radioShown As Boolean
    Private ReadOnly music As String = Path.Combine(DataFolder, "music-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        playTab = Main.tabControl.tabPlaylist
        tree = playTab.treeviewPlaylist
        player = Main.mySearch1.ctlPlayer
        shownTab = OnUI(Function() Main.tabControl.currentTab)
        shownPlaylist = OnUI(Function() tree.SelectedTaskItem)
        radioShown = OnUI(Function() Not playTab.lvMusics.Visible)
        OnUI(Sub() Main.tabControl.ChangeTab(Tab.Playlist, True))
        Directory.CreateDirectory(music)
    End Sub

    ''' <summary>
    ''' Stops the player and deletes the playlists the test made, and shows what was shown before.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        OnUI(Sub() player.Stop())
        For Each title As String In Playlists().Where(Function(t) t.StartsWith("Test "))
            RemovePlaylist(title)
        Next
        OnUI(Sub()
                 player.mediaFrom = PlayAudioFrom.Local
                 player.mediaURL = ""
                 If radioShown Then
                     playTab.lvMusics.Items.Clear()
                     tree.taskitemRadio.PerformClick()
                 End If
                 tree.SelectedTaskItem = shownPlaylist
                 Main.tabControl.ChangeTab(shownTab, True)
             End Sub)
    End Sub

#Region "Helpers"
    ''' <summary>A tone of the given length and pitch as an MP3 file in the test's music folder.</summary>
    Private Function Tone(ByVal name As String, ByVal seconds As Integer, ByVal frequency As Integer) As String
        Dim file As String = Path.Combine(music, name & ".mp3")
        IO.File.WriteAllBytes(file, WebStandIn.Media.Tone(seconds, frequency, "mp3"))
        Return file
    End Function

    Private Shared Sub Click(ByVal control As Control)
        OnUI(Sub() Raise(control, "OnClick", EventArgs.Empty))
    End Sub

    ''' <summary>
    ''' Right-clicks a control: it gets the message a right-click (or the menu key) sends, and opens
    ''' its context menu.
    ''' </summary>
    Private Shared Sub RightClick(ByVal control As Control)
        OnUI(Sub() GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {Message.Create(control.Handle, &H7B, control.Handle, New IntPtr(-1))}))
    End Sub

    ''' <summary>
    ''' Clicks something that opens a modal dialog, answers the dialog once shown and waits for the
    ''' click to end.
    ''' </summary>
    Private Shared Sub WithDialog(Of T As Form)(ByVal clickOpening As Action, ByVal answer As Action(Of T))
        Dim done As New ManualResetEvent(False)
        Main.BeginInvoke(New Action(Sub()
                                        Try
                                            clickOpening()
                                        Finally
                                            done.Set()
                                        End Try
                                    End Sub))
        Dim dialog As T = OpenForm(Of T)(Function(f) f.Modal)
        OnUI(Sub() answer(dialog))
        Assert.True(done.WaitOne(TimeSpan.FromSeconds(60)), "the dialog didn't close")
    End Sub

    ''' <summary>Types a name into the playlist name dialog and presses OK or Cancel.</summary>
    Private Shared Function NameAnswer(ByVal name As String, ByVal ok As Boolean) As Action(Of frmAddNewPlaylist)
        Return Sub(dialog)
                   dialog.txtName.Text = name
                   If ok Then dialog.btnOK.PerformClick() Else dialog.btnCancel.PerformClick()
               End Sub
    End Function

    ''' <summary>Default and the tests' own playlists, of the titles given.</summary>
    Private Shared Function Ours(ByVal titles As IEnumerable(Of String)) As String()
        Return titles.Where(Function(t) t = "Default" OrElse t.StartsWith("Test ")).ToArray()
    End Function

    Private Function Playlists() As String()
        Return Ours(OnUI(Function() If(tree.GetAllPlaylists(), New String() {})))
    End Function

    Private Function PlaylistItem(ByVal title As String) As XPExplorerBar.TaskItem
        Return OnUI(Function() tree.Expando_PlayList.Items.Cast(Of XPExplorerBar.TaskItem).Single(Function(i) i.Text = title))
    End Function

    Private Sub CreatePlaylist(ByVal title As String, Optional ByVal ok As Boolean = True)
        WithDialog(AddressOf tree.taskitemAdd.PerformClick, NameAnswer(title, ok))
    End Sub

    Private Sub RemovePlaylist(ByVal title As String)
        RightClick(PlaylistItem(title))
        OnUI(AddressOf tree.DeleteToolStripMenuItem.PerformClick)
    End Sub

    ''' <summary>
    ''' Adds files to a playlist through its menu and the file dialog (under Mono a form whose file
    ''' name box takes several names, each quoted).
    ''' </summary>
    Private Sub AddFiles(ByVal title As String, ByVal ParamArray files As String())
        RightClick(PlaylistItem(title))
        WithDialog(Of Form)(AddressOf tree.AddFilesToolStripMenuItem1.PerformClick,
                            Sub(dialog)
                                Dim all As Control() = Descendants(dialog).ToArray()
                                all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = String.Join(" ", files.Select(Function(f) """" & f & """"))
                                all.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                            End Sub)
    End Sub

    Private Shared Iterator Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each d As Control In Descendants(c)
                Yield d
            Next
        Next
    End Function

    Private Function Rows() As myMusicItem()
        Return OnUI(Function() playTab.lvMusics.Items.Cast(Of myMusicItem).ToArray())
    End Function

    Private Function RowNames() As String()
        Return Rows().Select(Function(r) r.SafeName).ToArray()
    End Function

    Private Sub SelectRow(ByVal row As myMusicItem)
        OnUI(Sub()
                 playTab.lvMusics.SelectedItems.Clear()
                 row.Selected = True
             End Sub)
    End Sub

    ''' <summary>A playlist with three tones in it, shown.</summary>
    Private Function PlaylistOfThree(ByVal title As String, ByVal seconds As Integer) As String()
        Dim files As String() = {Tone("first", seconds, 440), Tone("second", seconds, 550), Tone("third", seconds, 660)}
        CreatePlaylist(title)
        AddFiles(title, files)
        OnUI(AddressOf PlaylistItem(title).PerformClick)
        Assert.Equal({"first.mp3", "second.mp3", "third.mp3"}, RowNames())
        Return files
    End Function

    ''' <summary>The position the player shows, in seconds.</summary>
    Private Function ShownPosition() As Integer
        Dim shown As String = OnUI(Function() player.lblTime.Text).Split("/"c)(0).Trim()
        Return CInt(TimeSpan.ParseExact(shown, "mm\:ss", CultureInfo.InvariantCulture).TotalSeconds)
    End Function
#End Region

    <Fact>
    Public Sub PlaylistsAreFilledMovedAndReadBackAfterARestart()
        Dim a As String = Tone("a", 3, 300), b As String = Tone("b", 4, 400), c As String = Tone("c", 5, 500)
        IO.File.WriteAllText(Path.Combine(music, "notes.txt"), "not music")
        CreatePlaylist("Test Rock")
        CreatePlaylist("Test Jazz")
        Assert.Equal({"Default", "Test Rock", "Test Jazz"}, Playlists())

        ' The files go to the playlist right-clicked, which is then shown; what isn't audio is left out.
        AddFiles("Test Rock", a, b, c, Path.Combine(music, "notes.txt"))
        Assert.Equal("Test Rock", OnUI(Function() playTab.CurrentPlaylist))
        Assert.Equal({"a.mp3", "b.mp3", "c.mp3"}, RowNames())
        Assert.Equal({"00:03", "00:04", "00:05"}, Rows().Select(Function(r) r.Duration).ToArray())

        ' b moves to the other playlist (the only ones offered are the others), a is removed.
        SelectRow(Rows()(1))
        RightClick(playTab.lvMusics)
        Dim targets As ToolStripItem() = OnUI(Function() playTab.menuMove.DropDownItems.Cast(Of ToolStripItem).ToArray())
        Assert.Equal({"Default", "Test Jazz"}, Ours(targets.Select(Function(t) t.Text)))
        OnUI(AddressOf targets.Single(Function(t) t.Text = "Test Jazz").PerformClick)
        SelectRow(Rows()(0))
        RightClick(playTab.lvMusics)
        OnUI(AddressOf playTab.menuRemove.PerformClick)
        Assert.Equal({"c.mp3"}, RowNames())

        ' A restart: the playlists are saved at the end and read from their file at the start.
        MusicPlaylist.Save()
        MusicPlaylist.Playlists = Nothing
        MusicPlaylist.Init()
        Assert.Equal({"Default", "Test Rock", "Test Jazz"}, Ours(OnUI(Function()
                                                                           Using fresh As New myTreeview_Playlist With {.lvMusics = New MyListView, .Player = player}
                                                                               fresh.Init()
                                                                               Return fresh.GetAllPlaylists()
                                                                           End Using
                                                                       End Function)))
        OnUI(AddressOf PlaylistItem("Test Jazz").PerformClick)
        Assert.Equal({"b.mp3"}, RowNames())
        Assert.Equal({"00:04"}, Rows().Select(Function(r) r.Duration).ToArray())
        OnUI(AddressOf PlaylistItem("Test Rock").PerformClick)
        Assert.Equal({c}, Rows().Select(Function(r) r.FullName).ToArray())

        RightClick(playTab.lvMusics)
        OnUI(AddressOf playTab.menuClear.PerformClick)
        Assert.Empty(Rows())
        Assert.Null(MusicPlaylist.GetInfo.MusicInfos("Test Rock"))
    End Sub

    <Fact>
    Public Sub ThePlaylistRightClickedIsRenamedOrDeleted()
        CreatePlaylist("Test One")
        CreatePlaylist("Test Two")
        ' Another playlist is shown; the menu acts on the one right-clicked.
        OnUI(AddressOf PlaylistItem("Default").PerformClick)
        RightClick(PlaylistItem("Test Two"))
        Assert.Equal(Lang.TabPlaylist_RemovePlaylist, OnUI(Function() tree.DeleteToolStripMenuItem.Text))
        WithDialog(AddressOf tree.RenameToolStripMenuItem.PerformClick, NameAnswer("Test Three", True))
        Assert.Equal({"Default", "Test One", "Test Three"}, Playlists())
        Assert.Equal({"Default", "Test One", "Test Three"}, Ours(MusicPlaylist.GetInfo.PlaylistsTitle()))

        OnUI(AddressOf PlaylistItem("Default").PerformClick)
        RemovePlaylist("Test One")
        Assert.Equal({"Default", "Test Three"}, Playlists())
        ' The playlists left are saved whole.
        MusicPlaylist.Save()
        Dim saved As New Xml.XmlDocument
        saved.Load(Config.file_xml_playlist)
        Assert.Equal({"Default", "Test Three"}, Ours(saved.SelectNodes("/playlists/playlist/@title").Cast(Of Xml.XmlNode).Select(Function(n) n.Value)))

        ' Default can be neither renamed nor deleted.
        RightClick(PlaylistItem("Default"))
        Assert.False(OnUI(Function() tree.RenameToolStripMenuItem.Enabled Or tree.DeleteToolStripMenuItem.Enabled))
        OnUI(AddressOf tree.menuTaskItem.Close)
    End Sub

    <Fact>
    Public Sub CancelInThePlaylistNameDialogChangesNothing()
        CreatePlaylist("Test Kept")
        CreatePlaylist("Test Cancelled", False)
        RightClick(PlaylistItem("Test Kept"))
        WithDialog(AddressOf tree.RenameToolStripMenuItem.PerformClick, NameAnswer("Test Renamed", False))
        Assert.Equal({"Default", "Test Kept"}, Playlists())
        Assert.Equal({"Default", "Test Kept"}, Ours(MusicPlaylist.GetInfo.PlaylistsTitle()))
    End Sub

    <Fact>
    Public Sub PlayingARowMarksItAndNextAndPreviousWrapRound()
        Dim files As String() = PlaylistOfThree("Test Player", 20)
        SelectRow(Rows()(0))
        OnUI(Sub() Raise(playTab.lvMusics, "OnDoubleClick", EventArgs.Empty))
        Assert.Equal(PlayStatus.Playing, OnUI(Function() player.PlayerStatus))
        Assert.Equal(player.NowPlaying & " first", OnUI(Function() player.lblNowPlaying.Text))
        Assert.Equal({True, False, False}, Rows().Select(Function(r) r.IsPlaying).ToArray())

        Click(player.btnPre)
        Assert.Equal(files(2), player.mediaURL)
        Assert.Equal({False, False, True}, Rows().Select(Function(r) r.IsPlaying).ToArray())
        Click(player.btnNext)
        Click(player.btnNext)
        Assert.Equal(files(1), player.mediaURL)
        Assert.Equal({False, True, False}, Rows().Select(Function(r) r.IsPlaying).ToArray())
        Assert.Equal(PlayStatus.Playing, OnUI(Function() player.PlayerStatus))
    End Sub

    <Fact>
    Public Sub SeekingAndPausingChangeThePositionAndTheState()
        PlaylistOfThree("Test Seek", 20)
        SelectRow(Rows()(0))
        OnUI(Sub() Raise(playTab.lvMusics, "OnDoubleClick", EventArgs.Empty))
        WaitOnUI(Function() player.lblTime.Text.EndsWith("/ 00:20"), "the length isn't shown")
        Assert.InRange(ShownPosition(), 0, 1)

        ' A click halfway along the slider.
        Dim slider As myTrackBar = player.tbPosition
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, OnUI(Function() slider.Width) \ 2, 3, 0)
        OnUI(Sub()
                 Raise(slider, "OnMouseDown", e)
                 Raise(slider, "OnMouseUp", e)
             End Sub)
        WaitOnUI(Function() ShownPosition() >= 9, "the player didn't seek")
        Assert.InRange(ShownPosition(), 9, 12)

        Click(player.btnPlay)
        Assert.Equal(PlayStatus.Paused, OnUI(Function() player.PlayerStatus))
        Dim paused As Integer = ShownPosition()
        Thread.Sleep(1500)
        Assert.Equal(paused, ShownPosition())

        ' Resumed, it goes on from there and can be sought again.
        Click(player.btnPlay)
        Assert.Equal(PlayStatus.Playing, OnUI(Function() player.PlayerStatus))
        WaitOnUI(Function() ShownPosition() > paused, "the player didn't resume")
        Assert.True(OnUI(Function() slider.Enabled))
        e = New MouseEventArgs(MouseButtons.Left, 1, OnUI(Function() slider.Width) \ 4, 3, 0)
        OnUI(Sub()
                 Raise(slider, "OnMouseDown", e)
                 Raise(slider, "OnMouseUp", e)
             End Sub)
        WaitOnUI(Function() ShownPosition() < paused, "the player didn't seek after resuming")
    End Sub

    <Fact>
    Public Sub ARemoteFilePlaysAndPausesThroughTheStreamingEngine()
        Dim song As WebStandIn.Song = WebStandIn.Catalogue.Songs(3)
        OnUI(Sub() Main.PlayMedia(PlayAudioFrom.Remote, "http://mp3skull.com/songs/" & song.Id & ".mp3", song.Title))
        WaitOnUI(Function() player.lblNowPlaying.Text = player.NowPlaying & " " & song.Title, "the remote file didn't play")
        Assert.Equal(PlayStatus.Playing, OnUI(Function() player.PlayerStatus))
        ' A remote file counts as live: elapsed time and no length, no slider.
        WaitOnUI(Function() ShownPosition() > 0 AndAlso player.lblTime.Text.EndsWith("/ 00:00"), "the time isn't shown")
        Assert.False(OnUI(Function() player.tbPosition.Enabled))

        Click(player.btnPlay)
        Assert.Equal(PlayStatus.Paused, OnUI(Function() player.PlayerStatus))
        Assert.Equal("Paused [" & song.Title & "]", OnUI(Function() player.lblNowPlaying.Text))
        OnUI(AddressOf Main.mySearch1.StopMedia)
        Assert.Equal(PlayStatus.Stopped, OnUI(Function() player.PlayerStatus))
        Assert.Equal(player.Advertisement, OnUI(Function() player.lblNowPlaying.Text))
    End Sub
End Class
