Imports FreeMusicDownloader

Public Class FreeMusicDownloaderTests

    Private Shared Function TabTitles() As String()
        Return OnUI(Function() Main.tabControl.Controls.OfType(Of myTabSwitch)().Single().Controls.OfType(Of myTabButton)().OrderBy(Function(b) b.WhichTab).Select(Function(b) b.Title).ToArray())
    End Function

    <Fact>
    Public Sub MainWindowOpensWithSearchBarPlayerTabsAndMenus()
        OnUI(Sub()
                 Assert.True(Main.Visible)
                 Assert.True(Main.mySearch1.Visible)
                 Assert.True(Main.mySearch1.ctlPlayer.Visible)
                 Assert.Same(Main.tabControl.tabPlaylist.lvMusics, Main.mySearch1.ctlPlayer.ListviewPlaylist)
                 Assert.Same(Main.tabControl.tabRecord.pRecord, Main.mySearch1.ctlPlayer.PanelRecordItem)
                 Assert.Same(Main.mySearch1.ctlPlayer, Main.tabControl.tabSearch.Player)
                 Assert.Equal({Lang.menuFile, Lang.menuTools, Lang.menuLanguage, Lang.menuHelp}, Main.menuMain.Items.Cast(Of ToolStripItem).Select(Function(m) m.Text).ToArray())
                 ' The record tab is the one shown at start.
                 Assert.True(Main.tabControl.tabRecord.Visible)
                 Assert.False(Main.tabControl.tabSearch.Visible Or Main.tabControl.tabDownload.Visible Or Main.tabControl.tabPlaylist.Visible)
             End Sub)
        Assert.Equal({Lang.tab_Record, Lang.tab_Search, Lang.tab_Download, Lang.tab_Playlist}, TabTitles())
        ' Set up at start: the playlists (with Default, written to the data folder) and the session's helpers.
        Assert.Contains("Default", MusicPlaylist.GetInfo.PlaylistsTitle())
        Assert.True(File.Exists(Config.file_xml_playlist))
        Assert.NotNull(Func.AV)
        Assert.NotNull(Func.ACA)
        Assert.NotNull(Func.RP)
    End Sub

    ''' <summary>Clicks a menu entry, checks that it opens a form of type T, and closes that.</summary>
    Private Shared Sub Opens(Of T As Form)(ByVal item As ToolStripMenuItem)
        Dim form As T = ClickAndWaitFor(Of T)(item)
        OnUI(AddressOf form.Close)
    End Sub

    <Fact>
    Public Sub MenusOpenTheDialogs()
        Opens(Of frmConverter)(Main.menuAudioConverter)
        Opens(Of frmID3Tags)(Main.menuID3)
        Opens(Of frmBatchIdentifyID3)(Main.menuIdentifyID3)
        Dim itunes As frmiTunes = ClickAndWaitFor(Of frmiTunes)(Main.menuiTunes)
        ' Its loading thread hands its answer to the window: close it once the answer has come.
        WaitOnUI(Function() Not itunes.pLoading.Visible, "the iTunes look-up")
        OnUI(AddressOf itunes.Close)
        Opens(Of frmScheduleTask)(Main.menuScheduleTask)
        Opens(Of frmDownloadLog)(Main.menuDownloadLogs)
        Opens(Of frmViewLog)(Main.menuViewLogs)
        Opens(Of frmReg)(Main.menuRegister)
    End Sub

    <Fact>
    Public Sub SettingsAreReadBackAfterARestart()
        FreeMusicDownloaderApp.Ensure()
        Dim dialog As frmVideoToMP3 = OnUI(Function()
                                                Dim d As New frmVideoToMP3
                                                d.Show(Main)
                                                ' The dialog saves a bitrate as it is chosen.
                                                d.cmbMP3Birtate.SelectedItem = "192 Kbps"
                                                d.cbDeleteVideoFile.Checked = True
                                                Return d
                                            End Function)
        OnUI(AddressOf dialog.Close)
        Config.Load()
        Assert.Equal(192, Config.Download_Video2MP3Bitrate)
        Assert.False(Config.Download_Video2MP3DeleteVideo)
        ' A setting never set keeps its default.
        Assert.True(Config.Recording_ShowXPHelp)
        Dim again As frmVideoToMP3 = OnUI(Function()
                                               Dim d As New frmVideoToMP3
                                               d.Show(Main)
                                               Return d
                                           End Function)
        Assert.Equal("192 Kbps", OnUI(Function() again.cmbMP3Birtate.Text))
        Assert.True(OnUI(Function() again.cbDeleteVideoFile.Checked))
        OnUI(AddressOf again.Close)
    End Sub

    ''' <summary>A language file of the test's own, with the given texts.</summary>
    Private Shared Function LanguageFile(ByVal name As String, ByVal texts As String) As LanguageInfo
        Dim file As String = Path.Combine(DataFolder, name & ".xml")
        IO.File.WriteAllText(file, String.Format("<Zenvitor LangName=""{0}"" Culture=""en-GB"">{1}</Zenvitor>", name, texts))
        Return New LanguageInfo With {.DisplayName = name, .FileSafeName = name, .FileFullName = file}
    End Function

    <Fact>
    Public Sub LanguageFilesLoadAndSwitchingChangesTheOpenWindows()
        FreeMusicDownloaderApp.Ensure()
        Dim english As LanguageInfo = Lang.Languages.Single(Function(l) l.FileSafeName = "English")
        Assert.Equal("English", english.DisplayName)
        Assert.Equal("en-US", english.Culture)
        Dim menuEnglish As ToolStripMenuItem = OnUI(Function() Main.menuLanguage.DropDownItems.Cast(Of ToolStripMenuItem).Single(Function(m) m.Text = "English"))
        Dim batch As frmBatchIdentifyID3 = OnUI(Function()
                                                    Dim d As New frmBatchIdentifyID3
                                                    d.Show(Main)
                                                    Return d
                                                End Function)
        Try
            OnUI(Sub() Lang.SetLanguage(LanguageFile("Testish", "<tab_Search>Seek</tab_Search><menuTools>Kit</menuTools><btnSearchMusic>Find tunes</btnSearchMusic><ID3_TagsIdentify>Tag finder</ID3_TagsIdentify>")))
            Assert.Equal({"Record", "Seek", "Download", "Play"}, TabTitles())
            Assert.Equal("Kit", OnUI(Function() Main.menuTools.Text))
            Assert.Equal("Find tunes", OnUI(Function() Main.mySearch1.btnSearch.Title))
            Assert.Equal("Tag finder", OnUI(Function() batch.Text))
            Assert.Equal("Testish", Config.AppLanguage)
            ' Texts the next file doesn't hold go back to Lang's own, not the last file's.
            OnUI(Sub() Lang.SetLanguage(LanguageFile("Sparse", "<tab_Record>Tape</tab_Record>")))
            Assert.Equal({"Tape", "Search", "Download", "Play"}, TabTitles())
            Assert.Equal("Tools", OnUI(Function() Main.menuTools.Text))
            OnUI(AddressOf menuEnglish.PerformClick)
            Assert.Equal({"Record", "Search", "Download", "Play"}, TabTitles())
            Assert.True(OnUI(Function() menuEnglish.Checked))
            Assert.Equal("English", Config.AppLanguage)
        Finally
            OnUI(AddressOf batch.Close)
        End Try
    End Sub
End Class
