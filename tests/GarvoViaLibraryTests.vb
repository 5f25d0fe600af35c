Imports System.Net
Imports GarvoVia

''' <summary>GarvoVia's calls for other programs: video search, channels and playlists, subtitles, capture helpers, Vevo.</summary>
Public Class GarvoViaLibraryTests
    Private ReadOnly av As New GarvoVia.GarvoVia
    Private ReadOnly search As New VideoSearch

    Public Sub New()
        StandIn.Ensure()
    End Sub

    Private Shared Function Titles(ByVal result As SearchInfo) As String()
        Return result.Entrys.Select(Function(e) e.Title).ToArray()
    End Function

    <Fact>
    Public Sub YouTubeFeedSearchGivesTitlesLengthsAndLinks()
        Dim result As SearchInfo = search.GetSearchResult(SearchInfo.SearchFrom.YouTube, "anna vale")
        Assert.Equal({"Anna Vale - Summer Rain", "Anna Vale - Winter Song"}, Titles(result))
        Assert.Equal({"00:05", "00:03"}, result.Entrys.Select(Function(e) e.Duration).ToArray())
        Assert.Equal(5, result.Entrys(0).Seconds)
        Assert.Equal("http://i.ytimg.com/vi/sng00000005/default.jpg", result.Entrys(0).ImageURL)
        Assert.Equal("2", result.TotalResults)
        Assert.Equal(1, result.CurrentPage)
        Assert.Equal(2, result.NextPage)
        Assert.Equal(50, result.ItemsPerPage)
        ' The link is the video's watch page, which gives the video.
        Assert.Equal("http://www.youtube.com/watch?v=sng00000005", result.Entrys(0).Link)
        Assert.Equal("video/mp4", StandInGet(av.GetInfo(result.Entrys(0).Link).urlVideo).ContentType)
        ' The next page starts past the two found: no entries.
        Assert.Null(search.GetSearchResult(SearchInfo.SearchFrom.YouTube, "anna vale", 2).Entrys)
        ' Lengths count whole minutes: 45 seconds are "00:45", 3725 seconds "62:05".
        Dim feed As String = EasyHttp.Send("https://gdata.youtube.com/feeds/api/videos?q=anna+vale&start-index=1&max-results=50")
        Dim longer As SearchInfo = VideoSearch.ParseYouTubeDataXML(feed.Replace("seconds='5'", "seconds='45'").Replace("seconds='3'", "seconds='3725'"))
        Assert.Equal({"00:45", "62:05"}, longer.Entrys.Select(Function(e) e.Duration).ToArray())
        ' Songs on goear alone are not on the feed: a result with no entries.
        Assert.Equal("0", search.GetSearchResult(SearchInfo.SearchFrom.YouTube, "los caminos").TotalResults)
    End Sub

    <Fact>
    Public Sub HttpSiteSearchGivesTitlesLengthsAndLinks()
        Dim result As SearchInfo = search.GetSearchResult(SearchInfo.SearchFrom.RedTube, "quiet hills", 1, "All Category")
        Assert.Equal({"The Quiet Hills - Morning Light", "The Quiet Hills - River Song"}, Titles(result))
        Assert.Equal({"0:05", "0:06"}, result.Entrys.Select(Function(e) e.Duration).ToArray())
        Assert.Equal("http://www.redtube.com/41001", result.Entrys(0).Link)
        Assert.Equal("2", result.TotalResults)
        Assert.Equal(2, result.NextPage)
        Assert.Equal(20, result.ItemsPerPage)
        Assert.Equal(SearchInfo.SearchFrom.RedTube, result.FromWebsite)
        Assert.Equal("http://www.redtube.com/media/41001.mp4", av.GetInfo(result.Entrys(0).Link).urlVideo)
    End Sub

    <Fact>
    Public Sub HtmlSearchPagesGiveEntriesAndPageTotals()
        ' The sites' own page forms: the total is the last page's number times the page size.
        Dim porn As SearchInfo = search.GetSearchResult(SearchInfo.SearchFrom.PornHub, "neon avenue")
        Assert.Equal({"Neon Avenue - City Lights", "Neon Avenue - Midnight Drive"}, Titles(porn))
        Assert.Equal("0:07", porn.Entrys(1).Duration)
        Assert.Equal("41004", porn.Entrys(1).VideoID)
        Assert.Equal("28", porn.TotalResults)
        Dim xvideos As SearchInfo = search.GetSearchResult(SearchInfo.SearchFrom.Xvideos, "winter")
        Assert.Equal({"Anna Vale - Winter Song"}, Titles(xvideos))
        Assert.Equal("3 sec", xvideos.Entrys(0).Duration)
        Assert.Equal("http://www.xvideos.com/video41006/anna_vale_winter_song", xvideos.Entrys(0).Link)
        ' A page that found nothing gives its count and no entries.
        Dim none As SearchInfo = search.GetSearchResult(SearchInfo.SearchFrom.SexTube, "no such song")
        Assert.Equal("0", none.TotalResults)
        Assert.Null(none.Entrys)
        ' A site the search doesn't know.
        Assert.Null(search.GetSearchResult(CType(99, SearchInfo.SearchFrom), "winter"))
    End Sub

    <Fact>
    Public Sub ChannelAndPlaylistExpandToTheirVideos()
        Assert.True(GarvoVia.GarvoVia.isVideoChannelUrl("http://www.youtube.com/user/AnnaVale/videos"))
        Assert.False(GarvoVia.GarvoVia.isVideoChannelUrl("http://www.youtube.com/watch?v=sng00000005"))
        Dim uploads As SearchInfo = VideoSearch.getYouTubeChannelVideos("http://www.youtube.com/user/AnnaVale/videos")
        Assert.Equal({"Anna Vale - Summer Rain", "Anna Vale - Winter Song"}, Titles(uploads))
        Assert.Equal("Anna Vale", uploads.AuthorName)
        Dim isPlaylist As Boolean
        Assert.Equal("PLOpenFields", GarvoVia.GarvoVia.getYouTubeChannelID("http://www.youtube.com/playlist?list=PLOpenFields", isPlaylist))
        Assert.True(isPlaylist)
        Dim playlist As SearchInfo = VideoSearch.getYouTubeChannelVideos("http://www.youtube.com/playlist?list=PLOpenFields", 2)
        Assert.Equal({"The Quiet Hills - River Song"}, Titles(playlist))
        Assert.Equal("Open Fields", playlist.FeedTitle)
        ' A channel the site doesn't have gives the failure, not Nothing.
        Assert.StartsWith("Exception:", VideoSearch.getYouTubeChannelVideos("http://www.youtube.com/user/NoSuchUser/videos").ErrorMessage)
        Assert.Null(VideoSearch.getYouTubeChannelVideos("http://www.youtube.com/user"))
    End Sub

    <Fact>
    Public Sub CoursePlaylistsExpandToTheirVideos()
        Dim book As String = "http://my.safaribooksonline.com/9781466590144"
        Assert.True(GarvoVia.GarvoVia.isVideoChannelUrl(book))
        ' The page is the one the login window's browser fetched and kept.
        safaribooksonline.info.addHashTable(book, EasyHttp.Send(book))
        Dim lessons As SearchInfo = VideoSearch.getSafariBooksOnlinePlaylistVideos(book)
        Assert.Equal({"Lesson 1 - safaribooksonline", "Lesson 2 - safaribooksonline", "Lesson 3 - safaribooksonline"}, Titles(lessons))
        ' Of the bitrates 400000, 1200000 and 900000 the 900000 stream is taken, its "|" trimmed.
        Assert.Equal("http://my.safaribooksonline.com/media/9781466590144-2-900000.mp4", lessons.Entrys(1).Link)
        Assert.Equal("2", lessons.Entrys(1).Lesson)
        Assert.Equal("640x360", lessons.Entrys(1).Resolution)
        ' A clip that gives no height has no resolution.
        Dim other As String = "http://my.safaribooksonline.com/9780768690729"
        safaribooksonline.info.addHashTable(other, EasyHttp.Send(other).Replace(" height=&quot;360&quot;", ""))
        Dim noHeight As SearchInfo = VideoSearch.getSafariBooksOnlinePlaylistVideos(other)
        Assert.Equal("", noHeight.Entrys(0).Resolution)
        Assert.EndsWith("-1-900000.mp4", noHeight.Entrys(0).Link)
        ' A page that holds no clip list gives the failure, not an exception.
        Dim noList As String = "http://my.safaribooksonline.com/9780000000000"
        safaribooksonline.info.addHashTable(noList, "<html><body>Sign in</body></html>")
        Assert.StartsWith("Exception:", VideoSearch.getSafariBooksOnlinePlaylistVideos(noList).ErrorMessage)

        Dim course As String = "http://www.lynda.com/Stand-in-tutorials/2679-2.html"
        Assert.True(GarvoVia.GarvoVia.isVideoChannelUrl(course))
        Assert.False(GarvoVia.GarvoVia.isVideoChannelUrl(course & "?lpk4=292663"))
        lynda.info.addHashTable(course, EasyHttp.Send(lynda.info.getContentUrlFromUrl(course)))
        Dim movies As SearchInfo = VideoSearch.getLyndaOnlinePlaylistVideos(course)
        Assert.Equal({"Chapter 1 - Movie 1.1", "Chapter 1 - Movie 1.2", "Chapter 2 - Movie 2.1", "Chapter 2 - Movie 2.2"}, Titles(movies))
        Assert.Equal("Course 2679 (6:06)", movies.FeedTitle)
        Assert.Equal("1280x720", movies.Entrys(0).Resolution)
        Assert.Equal({False, False, True, True}, movies.Entrys.Select(Function(e) e.NeedLogin).ToArray())

        Dim programme As SearchInfo = VideoSearch.getRaiTVPlaylistVideos("http://www.rai.tv/dl/replaytv/linea-verde/1")
        Assert.Equal(3, CInt(programme.TotalResults))
        Assert.Equal("linea-verde - Puntata 2", programme.Entrys(1).Title)
        Assert.StartsWith("http://www.rai.tv/dl/RaiTV/programmi/media/ContentItem-linea-verde-2.html&CONTENT=", programme.Entrys(1).Link)
    End Sub

    <Fact>
    Public Sub SubtitlesComeBackAsSrt()
        Dim tracks As YouTubeSubtitle.subtitleInfo() = YouTubeSubtitle.get_available_subtitles("sng00000005")
        Assert.Equal({"en", "de"}, tracks.Select(Function(t) t.code).ToArray())
        Assert.Equal("German", tracks(1).translated)
        Assert.Equal("1" & vbCrLf & "00:00:00,000 --> 00:00:01,000" & vbCrLf & "Anna Vale - Summer Rain" & vbCrLf & vbCrLf &
                     "2" & vbCrLf & "00:00:01,000 --> 00:00:05,000" & vbCrLf & "[Musik]" & vbCrLf, tracks(1).subContent)
        Assert.Contains("fmt=srt", tracks(0).subUrl)
    End Sub

    ''' <summary>GETs the address from the stand-in.</summary>
    Private Shared Function StandInGet(ByVal url As String) As HttpWebResponse
        Return CType(WebRequest.Create(url).GetResponse(), HttpWebResponse)
    End Function

    <Fact>
    Public Sub CaptureAcceptsAMediaResponseAndRefusesAPage()
        Dim clip As String = "http://www.redtube.com/media/41001.mp4"
        Using media As HttpWebResponse = StandInGet(clip), page As HttpWebResponse = StandInGet("http://www.redtube.com/41001")
            Assert.True(GarvoVia.GarvoVia.CheckCanRecordContentType(clip, media.ContentType, CStr(media.ContentLength), 1))
            Assert.Equal("mp4", GarvoVia.GarvoVia.GetExtname(media.ContentType, clip))
            Assert.Equal("3g2", GarvoVia.GarvoVia.GetExtname("video/3gpp2", clip))
            Assert.False(GarvoVia.GarvoVia.CheckCanRecordContentType(page.ResponseUri.ToString(), page.ContentType, CStr(page.ContentLength), 1))
            ' The size must pass the limit in KB; an excluded type is refused.
            Dim limit As Integer = CInt(media.ContentLength \ 1024)
            Assert.False(GarvoVia.GarvoVia.CheckCanRecordContentType(clip, media.ContentType, CStr(limit * 1024), limit))
            Assert.False(GarvoVia.GarvoVia.CheckCanRecordContentType(clip, media.ContentType, CStr(media.ContentLength), 1, True, "flv, mp4"))
        End Using
        ' A file of no media type counts by its extension; a playlist whatever its size.
        Assert.True(GarvoVia.GarvoVia.CheckCanRecordContentType("http://cdn.example/a/clip.flv", "application/octet-stream", "204800", 100))
        Assert.True(GarvoVia.GarvoVia.CheckCanRecordContentType("http://cdn.example/a/list.m3u8", "application/vnd.apple.mpegurl", "300", 100))
        Assert.False(GarvoVia.GarvoVia.CheckCanRecordContentType("http://cdn.example/a/page.html", "application/octet-stream", "204800", 100))
        Assert.False(GarvoVia.GarvoVia.CheckCanRecordContentType("http://cdn.example/a/clip.flv", "application/octet-stream", "204800", 100, True, "f4v, flv"))
        ' Dailymotion's signed links are refused, YouTube's get_video_info is taken as it stands.
        Assert.False(GarvoVia.GarvoVia.CheckCanRecordContentType("http://proxy-1.dmcdn.net/sec(11qHbFqD4aBKevhC1CLeMg)/100327/video/123.mp4", "video/mp4", "204800", 100))
        Dim info As String = "http://www.youtube.com/get_video_info?video_id=sng00000005&el=embedded"
        Assert.True(GarvoVia.GarvoVia.CheckCanRecordContentType(info, "text/plain", "10", 100))
        Assert.True(GarvoVia.GarvoVia.isYouTubeGetVideoInfoUrl(info))
        Assert.Equal("http://www.youtube.com/get_video_info?video_id=sng00000005", info)
        Assert.False(GarvoVia.GarvoVia.isYouTubeGetVideoInfoUrl(info & "&ad_type=video"))
        Assert.Equal("http://www.youtube.com/watch?v=sng00000005", GarvoVia.GarvoVia.getYouTubeWatchUrlFromGetVideoInfoUrl(info))
    End Sub

    <Fact>
    Public Sub VevoDescribesAServedVideo()
        Dim url As String = "http://www.vevo.com/watch/neon-avenue/midnight-drive/STANDIN00004"
        Dim title As String = "", duration As String = "", artist As String = "", genres As String = ""
        Assert.True(vevo.getJsonInformation(url, title, duration, artist, genres))
        Assert.Equal({"Midnight Drive", "0:07", "Neon Avenue"}, {title, duration, artist})
        Assert.False(vevo.getJsonInformation("http://www.vevo.com/watch/nobody/nothing/STANDIN00099", title, duration, artist, genres))
        Assert.Equal("http://media.vevo.com/h264/1280x720/STANDIN00004.mp4", av.GetInfo(url).urlVideo)

        Dim started As New List(Of Integer)
        Dim handler As VideoSearch.onVevoPlaylistGettingEventHandler = Sub(name, count, index) started.Add(index)
        AddHandler VideoSearch.onVevoPlaylistGetting, handler
        Try
            Dim playlist As SearchInfo = VideoSearch.getVevoPlaylistVideos("http://www.vevo.com/watch/playlist/neon-avenue")
            Assert.Equal({"City Lights", "Midnight Drive"}, Titles(playlist))
            Assert.Equal({0, 1, 2}, started)
            ' Stopped during the first video, the run ends before the next.
            Dim stopper As VideoSearch.onVevoPlaylistGettingEventHandler = Sub(name, count, index) If index = 1 Then VideoSearch.getVevoPlaylistVideosStop()
            AddHandler VideoSearch.onVevoPlaylistGetting, stopper
            Try
                Assert.Equal({"City Lights"}, Titles(VideoSearch.getVevoPlaylistVideos("http://www.vevo.com/watch/playlist/neon-avenue")))
            Finally
                RemoveHandler VideoSearch.onVevoPlaylistGetting, stopper
            End Try
        Finally
            RemoveHandler VideoSearch.onVevoPlaylistGetting, handler
        End Try
    End Sub
End Class
