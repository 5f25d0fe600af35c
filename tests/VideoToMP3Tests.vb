Imports FreeMusicDownloader

''' <summary>
''' Video to MP3 from the download tab (frmVideoToMP3, the task that finds, downloads and converts
''' the video of a page on the web stand-in) and the audio converter (frmConverter).
''' </summary>
Public Class VideoToMP3Tests

    ''' <summary>What ffprobe tells of a media file: codec_name, bit_rate, duration.</summary>
    Private Shared Function Probe(ByVal file As String) As Dictionary(Of String, String)
        Dim start As New ProcessStartInfo("ffprobe", "-v error -show_entries stream=codec_name,bit_rate:format=duration -of default=nw=1 """ & file & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(start)
            Return p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Split("="c)).
                GroupBy(Function(kv) kv(0)).ToDictionary(Function(g) g.Key, Function(g) g.First()(1))
        End Using
    End Function

    Private Shared Function Seconds(ByVal file As String) As Double
        Return Double.Parse(Probe(file)("duration"), Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function OpenVideoToMP3() As frmVideoToMP3
        OnUI(Sub() Main.tabControl.ChangeTab(Tab.Download, True))
        Dim item As XPExplorerBar.TaskItem = DownloadTabTests.DownloadTab.treeviewDownload.TaskItem_Video2MP3
        Return ClickAndWaitFor(Of frmVideoToMP3)(AddressOf item.PerformClick)
    End Function

    ''' <summary>Adds a video page's audio to the downloads through the dialog, as a user does.</summary>
    Private Shared Function AddVideo(ByVal url As String, ByVal format As VideoToMP3.ConvertToAudioFormat, ByVal bitrate As String, ByVal keepVideo As Boolean) As myDownloadItem
        Dim dialog As frmVideoToMP3 = OpenVideoToMP3()
        OnUI(Sub()
                 dialog.txtUrl.Text = url
                 dialog.cmOutputFormat.SelectedIndex = format
                 dialog.cmbMP3Birtate.SelectedItem = bitrate
                 dialog.cbDeleteVideoFile.Checked = keepVideo
                 dialog.btnAddToDownload.PerformClick()
             End Sub)
        Dim row As Func(Of myDownloadItem) = Function() DownloadTabTests.DownloadTab.pDownload.Controls.Cast(Of myDownloadItem).FirstOrDefault(Function(i) i.linkUrl = url)
        WaitOnUI(Function() row() IsNot Nothing, "the task of " & url)
        Return OnUI(row)
    End Function

    <Fact>
    Public Sub VideoPagesEndInAudioOfTheChosenFormatAndBitrate()
        Dim before As Tab = OnUI(Function() Main.tabControl.currentTab)
        Dim youTube As myDownloadItem = Nothing, dailymotion As myDownloadItem = Nothing, metacafe As myDownloadItem = Nothing, result As myDownloadItem = Nothing
        Try
            youTube = AddVideo("http://www.youtube.com/watch?v=mp3Yt01", VideoToMP3.ConvertToAudioFormat.MP3, "192 Kbps", False)
            dailymotion = AddVideo("http://www.dailymotion.com/video/xmp3dm1_a-clip_music", VideoToMP3.ConvertToAudioFormat.MP3, "128 Kbps", True)
            metacafe = AddVideo("http://www.metacafe.com/watch/7712/a_clip/", VideoToMP3.ConvertToAudioFormat.WAV, "128 Kbps", True)
            ' A YouTube result of the MP3 search is a video too: its sound is kept as MP3.
            Dim found As New GarvoVia.ZenvitorMP3.Mp3Info With {.Title = "A found clip", .linkUrl = "http://www.youtube.com/watch?v=found01", .SearchFrom = GarvoVia.ZenvitorMP3.SearchFrom.youtube}
            result = OnUI(Function()
                              DownloadTabTests.DownloadTab.AddToDownload(found)
                              Return DownloadTabTests.DownloadTab.pDownload.Controls.Cast(Of myDownloadItem).First(Function(i) i.linkUrl = found.linkUrl)
                          End Function)
            WaitOnUI(Function() {youTube, dailymotion, metacafe, result}.All(Function(i) i.DownloadStatus = DownloadStatus.Complete OrElse i.DownloadStatus = DownloadStatus.Error), "the three tasks")
            For Each item As myDownloadItem In {youTube, dailymotion, metacafe, result}
                Assert.True(item.DownloadStatus = DownloadStatus.Complete, item.Log)
                Assert.InRange(Seconds(item.FullName), 1.9, 2.2)
            Next
            Assert.Equal(Path.Combine(Config.Download_OutputFolder, "Clip mp3Yt01.mp3"), youTube.FullName)
            Assert.Equal({"mp3", "192000"}, {Probe(youTube.FullName)("codec_name"), Probe(youTube.FullName)("bit_rate")})
            Assert.Equal({"mp3", "128000"}, {Probe(dailymotion.FullName)("codec_name"), Probe(dailymotion.FullName)("bit_rate")})
            Assert.Equal({"mp3", Config.Download_Video2MP3Bitrate & "000"}, {Probe(result.FullName)("codec_name"), Probe(result.FullName)("bit_rate")})
            Assert.False(File.Exists(result.VideoToMP3Info.OutputVideoFullName))
            Assert.Equal("pcm_s16le", Probe(metacafe.FullName)("codec_name"))
            Assert.EndsWith(".wav", metacafe.FullName)
            ' The video is deleted or kept as chosen.
            Assert.False(File.Exists(youTube.VideoToMP3Info.OutputVideoFullName))
            Assert.Equal("h264", Probe(dailymotion.VideoToMP3Info.OutputVideoFullName)("codec_name"))
            Assert.True(File.Exists(metacafe.VideoToMP3Info.OutputVideoFullName))
            Assert.Contains(youTube.FullName, DownloadTask.GetInfo().Select(Function(d) d?.path))
        Finally
            OnUI(Sub() Main.tabControl.ChangeTab(before, True))
            DownloadTabTests.Clear(youTube, dailymotion, metacafe, result)
        End Try
    End Sub

    <Fact>
    Public Sub AddNeedsASupportedSiteAndStaysBehindTheTrialCheck()
        Dim before As Tab = OnUI(Function() Main.tabControl.currentTab)
        Dim dialog As frmVideoToMP3 = OpenVideoToMP3()
        Dim typed As Func(Of String, Object()) = Function(address) OnUI(Function()
                                                                         dialog.txtUrl.Text = address
                                                                         Return New Object() {dialog.btnAddToDownload.Enabled, dialog.MySource1.Controls(0).Text, dialog.MySource1.Controls(0).ForeColor}
                                                                     End Function)
        Dim url As String = "http://www.dailymotion.com/video/xtrial1"
        Try
            Assert.Equal(New Object() {False, Func.AV.AllSupportedWebsites(0), Drawing.Color.Red}, typed("http://www.example.org/watch?v=1"))
            Assert.False(CBool(typed("not an address")(0)))
            Assert.Equal(New Object() {True, "dailymotion.com", Drawing.Color.Green}, typed(url))
            ' Once the trial is over, Add asks first; leaving the reminder adds nothing.
            Trial.StartedDaysAgo(10)
            Dim reminder As frmTrialVersionReminder = ClickAndWaitFor(Of frmTrialVersionReminder)(AddressOf dialog.btnAddToDownload.PerformClick)
            OnUI(AddressOf reminder.Close)
            WaitOnUI(Function() Not dialog.Visible, "the dialog to close")
            Assert.Equal(DialogResult.Cancel, dialog.DialogResult)
            Assert.False(OnUI(Function() DownloadTabTests.DownloadTab.pDownload.Controls.Cast(Of myDownloadItem).Any(Function(i) i.linkUrl = url)))
        Finally
            Trial.StartedDaysAgo(0)
            OnUI(Sub()
                     If dialog.Visible Then dialog.Close()
                     Main.tabControl.ChangeTab(before, True)
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub LocalFilesConvertAndOneThatIsNotMediaEndsInTheErrorState()
        FreeMusicDownloaderApp.Ensure()
        Dim tone As String = Path.Combine(DataFolder, "local tone.wav")
        File.WriteAllBytes(tone, WebStandIn.Media.Tone(3, 440, "wav"))
        Dim junk As String = Path.Combine(DataFolder, "not media.mp3")
        File.WriteAllText(junk, "only text")
        Dim converter As frmConverter = ClickAndWaitFor(Of frmConverter)(Main.menuAudioConverter)
        Try
            Dim items As myConvertItem() = OnUI(Function()
                                                     converter.AddFiles({tone, junk})
                                                     converter.cbFormat.SelectedIndex = VideoToMP3.ConvertToAudioFormat.MP3
                                                     converter.cbBitrate.SelectedItem = "128 Kbps"
                                                     converter.btnStart.PerformClick()
                                                     Return converter.lvConvert.Items.Cast(Of myConvertItem).ToArray()
                                                 End Function)
            WaitOnUI(Function() items(1).ConvertStatus = VideoToMP3.ConvertStatus.error OrElse items(1).ConvertStatus = VideoToMP3.ConvertStatus.Complete, "the conversions")
            Assert.Equal(VideoToMP3.ConvertStatus.Complete, items(0).ConvertStatus)
            Dim output As Dictionary(Of String, String) = Probe(Path.Combine(Config.Convert_OutputFolder, "local tone.mp3"))
            Assert.Equal({"mp3", "128000"}, {output("codec_name"), output("bit_rate")})
            Assert.InRange(Seconds(Path.Combine(Config.Convert_OutputFolder, "local tone.mp3")), 2.9, 3.2)
            Assert.Equal(VideoToMP3.ConvertStatus.error, items(1).ConvertStatus)
            Assert.Equal("The 'not media.mp3' file is incorrect!", OnUI(Function() items(1).SubItems(4).Text))
            ' Once the run is over, Start reads Convert again.
            WaitOnUI(Function() converter.btnStart.Text = Lang.btnConvert, "Start to read Convert", 5)
        Finally
            OnUI(AddressOf converter.Close)
        End Try
    End Sub

    <Fact>
    Public Sub AVideoTaskKeptFromAnEarlierSessionGoesOn()
        FreeMusicDownloaderApp.Ensure()
        Dim page As String = "http://www.dailymotion.com/video/xkept01"
        Dim link As String = Func.AV.GetInfo(page).urlVideo
        Dim clip As Byte() = New Net.WebClient().DownloadData(link)
        Dim back As myDownloadItem = Nothing
        Dim tab As myTab_Download = Nothing
        Try
            ' A stopped task as the tab keeps it: found, and a part of its video fetched.
            OnUI(Sub()
                     Dim p As New Panel
                     Dim stopped As New myDownloadItem(page, link, "Clip xkept01", p) With {.FullName = myDownloadItem.NewFileName("Clip xkept01", "ogg"), .TotalSize = clip.Length, .Range = True,
                         .VideoToMP3Info = New VideoToMP3.Info With {.OutputFormat = VideoToMP3.ConvertToAudioFormat.OGG, .OutputBitrate = 96, .DeleteVideo = False, .VideoUrl = page}}
                     p.Controls.Add(stopped)
                     File.WriteAllBytes(stopped.FullName & ".tmp", clip.Take(1000).ToArray())
                     DownloadTask.SaveUncompleteDownloadTask(p)
                     tab = New myTab_Download
                     tab.Init()
                 End Sub)
            back = OnUI(Function() tab.pDownload.Controls.Cast(Of myDownloadItem).First(Function(i) i.linkUrl = page))
            Assert.Equal(New Object() {VideoToMP3.ConvertToAudioFormat.OGG, 96, False, page, 1000L},
                         New Object() {back.VideoToMP3Info.OutputFormat, back.VideoToMP3Info.OutputBitrate, back.VideoToMP3Info.DeleteVideo, back.VideoToMP3Info.VideoUrl, back.DownloadSize})
            OnUI(Sub()
                     back.Queued = True
                     tab.StartNext()
                 End Sub)
            WaitOnUI(Function() back.DownloadStatus = DownloadStatus.Complete OrElse back.DownloadStatus = DownloadStatus.Error, "the kept task")
            Assert.True(back.DownloadStatus = DownloadStatus.Complete, back.Log)
            Assert.Equal(clip, File.ReadAllBytes(back.VideoToMP3Info.OutputVideoFullName))
            Assert.Equal("vorbis", Probe(back.FullName)("codec_name"))
        Finally
            DownloadTabTests.Clear(back)
            If tab IsNot Nothing Then OnUI(AddressOf tab.Dispose)
        End Try
    End Sub
End Class
