Imports System.Reflection
Imports System.Threading
Imports FreeMusicDownloader

''' <summary>
''' The radio of the play tab (its Radio entry), through its view, against the web stand-in's
''' radio directory: one FM and one AM station of each of five genres in twelve cities.
''' </summary>
Public Class RadioTests
    Implements IDisposable

    Private ReadOnly View As myRadioView

    Public Sub New()
        View = OnUI(Function()
                        Main.tabControl.ChangeTab(Tab.Playlist, True)
                        Main.tabControl.tabPlaylist.treeviewPlaylist.taskitemRadio.PerformClick()
                        Return Main.tabControl.tabPlaylist.radioView
                    End Function)
        WaitOnUI(Function() View.cbGenre.Items.Count > 0)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUI(Sub() Main.tabControl.ChangeTab(Tab.Record, True))
    End Sub

    Private Function Rows() As String()
        Return OnUI(Function() View.lvStations.Items.Cast(Of ListViewItem).Select(Function(r) r.Text).ToArray())
    End Function

    ''' <summary>The page links' texts, the current page (not a link) in brackets.</summary>
    Private Function Pages() As String()
        Return OnUI(Function() View.pPages.Controls.Cast(Of Control).Where(Function(c) c IsNot View.lblStatus).
                        Select(Function(c) If(TypeOf c Is LinkLabel, c.Text, "[" & c.Text & "]")).ToArray())
    End Function

    Private Sub FollowPage(ByVal page As String)
        OnUI(Sub() ClickLink(View.pPages.Controls.OfType(Of LinkLabel).Single(Function(l) l.Text = page)))
        WaitOnUI(Function() Pages().Contains("[" & page & "]") AndAlso View.lvStations.Items.Count > 0)
    End Sub

    Private Shared Sub Choose(ByVal list As ComboBox, ByVal name As String)
        list.SelectedIndex = -1
        list.SelectedItem = list.Items.Cast(Of Radio.Genres).Single(Function(g) g.Name = name)
    End Sub

    Private Sub ShowGenre(ByVal name As String, ByVal rowCount As Integer)
        OnUI(Sub() Choose(View.cbGenre, name))
        WaitOnUI(Function() View.lvStations.Items.Count = rowCount)
    End Sub

    Private Sub Search(ByVal keywords As String, ByVal language As String, ByVal genre As String)
        OnUI(Sub()
                 View.pSearch.Controls("keywords").Text = keywords
                 Choose(CType(View.pSearch.Controls("language"), ComboBox), language)
                 Choose(CType(View.pSearch.Controls("genre"), ComboBox), genre)
                 View.lblStatus.Text = ""
                 CType(View.pSearch.Controls("search"), Button).PerformClick()
             End Sub)
        WaitOnUI(Function() View.lblStatus.Text <> "")
    End Sub

    <Fact>
    Public Sub TheGenresFillAndAGenresStationsComeWithTheirCountPageByPage()
        Assert.Equal({"Rock", "Jazz", "Pop", "Classical", "News & Talk"}, OnUI(Function() View.cbGenre.Items.Cast(Of Radio.Genres).Select(Function(g) g.Name).ToArray()))
        ShowGenre("Jazz", 20)
        Assert.Equal("24", OnUI(Function() View.lblStatus.Text))
        Assert.Equal({"[1]", "2"}, Pages())
        Dim first As String() = Rows()
        Assert.Equal({"Dublin Jazz FM", "Dublin Jazz AM"}, first.Take(2))
        FollowPage("2")
        Assert.Equal({"1", "[2]"}, Pages())
        Assert.Equal({"Lyon Jazz FM", "Lyon Jazz AM", "Toulouse Jazz FM", "Toulouse Jazz AM"}, Rows())
        Assert.Empty(Rows().Intersect(first))
    End Sub

    <Fact>
    Public Sub ASearchByLanguageGenreAndKeywordsComesWithItsCountPageByPage()
        ' No criterion: nothing is asked for.
        Search("", "All Languages", "All Genres")
        Assert.Equal(Lang.commSelectCriterion, OnUI(Function() View.lblStatus.Text))

        Search("", "English", "All Genres")
        Assert.Equal("60", OnUI(Function() View.lblStatus.Text))
        Assert.Equal({"[1]", "2"}, Pages())
        Dim first As String() = Rows()
        Assert.Equal(30, first.Length)
        Assert.Equal({"Dublin Rock FM", "Rock", "Rock from Dublin, Ireland"}, OnUI(Function() View.lvStations.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()))
        FollowPage("2")
        Assert.Equal(30, Rows().Length)
        Assert.Empty(Rows().Intersect(first))

        ' A keyword that reads as Base64 (as the page links send keywords) is still the keyword.
        Search("cork", "All Languages", "Jazz")
        Assert.Equal({"Cork Jazz FM", "Cork Jazz AM"}, Rows())
        Assert.Equal("2", OnUI(Function() View.lblStatus.Text))
        Assert.Empty(Pages())
    End Sub

    <Fact>
    Public Sub AStationPlaysThroughThePlayerAndTheTipFadesInAndClosesByItself()
        Dim player As MyPlayer = Main.mySearch1.ctlPlayer
        Dim recordings As Integer = OnUI(Function() Main.tabControl.tabRecord.pRecord.Controls.Count)
        ShowGenre("Classical", 20)
        Try
            OnUI(Sub()
                     View.lvStations.Items(0).Selected = True
                     View.menuListen.PerformClick()
                 End Sub)
            WaitOnUI(Function() player.wmpPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying)
            Assert.Equal(PlayAudioFrom.Radio, player.mediaFrom)
            Assert.Equal("Dublin Classical FM", player.mediaTitle)
            Assert.Matches("^http://streams\.radio\.example/\d+\.mp3$", player.mediaURL)

            ' The tip fades in; "don't show again" is kept in the settings; the tip closes by itself.
            OpenForm(Of frmRecordRadioTips)(Function(f) f.Opacity >= 1)
            OnUI(Sub() Main.RecordRadioTips.cbDontShow.Checked = True)
            Config.Load()
            Assert.False(Config.Radio_ShowRecordTip)
            WaitOnUI(Function() Main.RecordRadioTips Is Nothing AndAlso Not Application.OpenForms.OfType(Of frmRecordRadioTips).Any())
        Finally
            Config.Radio_ShowRecordTip = True
            OnUI(Sub()
                     ' Stopped as by its button, which ends the radio's recording and its status in the title.
                     Raise(player.btnPlay, "OnClick", EventArgs.Empty)
                     player.Stop()
                     While Main.tabControl.tabRecord.pRecord.Controls.Count > recordings
                         Main.tabControl.tabRecord.pRecord.Controls(0).Dispose()
                     End While
                 End Sub)
        End Try
    End Sub

    ''' <summary>Saves the favourites, as at exit, and reads them afresh, as at start.</summary>
    Private Shared Sub Restart()
        Radio.Favorites.Save()
        GetType(Radio.Favorites).GetProperty("RadioFavorites", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Radio.Favorites.Init()
    End Sub

    Private Sub ShowFavorites()
        OnUI(Sub() ClickLink(View.llFavorites))
    End Sub

    ''' <summary>Selects the row and clicks the favourite menu: adds the station, or in the favourites removes it.</summary>
    Private Sub ClickFavorite(ByVal row As Integer)
        OnUI(Sub()
                 View.lvStations.Items(row).Selected = True
                 View.menuFavorite.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub AFavouriteAddedSurvivesARestartAndOneRemovedDoesNot()
        ShowGenre("Pop", 20)
        ClickFavorite(2)
        Assert.Equal(Lang.commAddToFavorite, OnUI(Function() View.lblStatus.Text))
        Restart()
        ShowFavorites()
        Assert.Equal({"Cork Pop FM"}, Rows())

        ClickFavorite(0)
        Assert.Empty(Rows())
        Restart()
        ShowFavorites()
        Assert.Empty(Rows())
    End Sub

    <Fact>
    Public Sub ACustomStationFromTheXmlFileShowsUnderOthers()
        Dim folder As String = Path.Combine(Application.StartupPath, "images", "radio")
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, "radioCustom.xml")
        ' The last item has no address, so it is no station.
        IO.File.WriteAllText(file, "<Zenvitor><radios><item radioName=""Home Radio"" imageName=""home.png""><streamURL>http://streams.radio.example/1001.mp3?from=home&amp;to=me</streamURL></item><item radioName=""No Address"" imageName=""""/></radios></Zenvitor>")
        Try
            Radio.customRadio.Init()
            Radio.InitGenreAndSearch()
            WaitOnUI(Function() View.cbGenre.Items.Count = 6)
            ShowGenre("# Others #", 1)
            Assert.Equal({"Home Radio"}, Rows())
            Assert.Empty(Pages())
            ' Its id is its address, "&" and all; as a favourite it survives a restart.
            ClickFavorite(0)
            Restart()
            ShowFavorites()
            Assert.Equal({"Home Radio"}, Rows())
            ClickFavorite(0)
        Finally
            IO.File.Delete(file)
            Radio.customRadio.radios = Nothing
            Radio.InitGenreAndSearch()
            WaitOnUI(Function() View.cbGenre.Items.Count = 5)
        End Try
    End Sub
End Class
