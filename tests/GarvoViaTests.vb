Imports System.Net
Imports GarvoVia

Public Class GarvoViaTests
    Private ReadOnly av As New GarvoVia.GarvoVia

    Public Sub New()
        StandIn.Ensure()
    End Sub

    ''' <summary>GETs the link through the stand-in and gives its content type, or the failure.</summary>
    Private Shared Function Served(ByVal url As String) As String
        Try
            Using response As WebResponse = WebRequest.Create(url).GetResponse()
                Return response.ContentType
            End Using
        Catch ex As WebException
            Return ex.Message
        End Try
    End Function

    <Fact>
    Public Sub YouTubeWatchPageGivesItsLinksByFormat()
        Dim info As VideoInfo = av.GetInfo("http://www.youtube.com/watch?v=k9Xb2qT")
        Assert.Equal("", info.errInfo)
        Assert.Equal("Clip k9Xb2qT", info.Title)
        Assert.Equal("k9Xb2qT", info.YouTubeVideoID)
        Assert.NotNull(info.Image)
        Dim urls As VideoInfo.YouTube = info.YouTubeVideoUrls
        Assert.Equal(New Object() {"22", "43", "18", "5", "36", "17"}, urls.itags.ToArray())
        Assert.Equal(info.urlVideo, urls.itag22_HD_720P)
        Assert.Equal("mp4", info.ExtName)
        Assert.Equal("", urls.itag37_HD_1080P)
        ' The short address and a page that embeds the player reach the same video.
        Assert.Equal(urls.itag18_MP4, av.GetInfo("http://youtu.be/k9Xb2qT").YouTubeVideoUrls.itag18_MP4)
        Assert.Equal(urls.itag18_MP4, av.GetInfo("http://www.metacafe.com/watch/yt-k9Xb2qT/some_clip/").YouTubeVideoUrls.itag18_MP4)
    End Sub

    <Fact>
    Public Sub YouTubePageWithoutLinksAsksForLoginAndReadsTheKeptPage()
        Dim asked As New List(Of String)
        Dim handler As GarvoVia.GarvoVia.onDownloadingVideoNeedLoginEventHandler =
            Sub(url)
                asked.Add(url)
                YouTube.info.addHashTable(url, EasyHttp.Send("http://www.youtube.com/watch?v=age42&has_verified=1"))
            End Sub
        Dim refused As VideoInfo = av.GetInfo("http://www.youtube.com/watch?v=age41")
        Assert.StartsWith("err:", refused.errInfo)
        Assert.Equal("", refused.urlVideo)
        AddHandler GarvoVia.GarvoVia.onDownloadingVideoNeedLogin, handler
        Try
            Dim info As VideoInfo = av.GetInfo("http://www.youtube.com/watch?v=age42")
            Assert.Equal({"http://www.youtube.com/watch?v=age42"}, asked)
            Assert.Equal("video/mp4", Served(info.urlVideo))
            ' Once kept, the page is read without asking again.
            av.GetInfo("http://www.youtube.com/watch?v=age42")
            Assert.Single(asked)
        Finally
            RemoveHandler GarvoVia.GarvoVia.onDownloadingVideoNeedLogin, handler
        End Try
    End Sub

    <Fact>
    Public Sub DailymotionPageGivesItsLinksByQuality()
        Dim info As VideoInfo = av.GetInfo("http://www.dailymotion.com/video/x2mq7rz_morning-light_music")
        Assert.Equal("Clip x2mq7rz", info.Title)
        Dim urls As VideoInfo.Dailymotion = info.DailymotionVideoUrls
        Assert.Equal("http://www.dailymotion.com/cdn/H264-720/video/x2mq7rz.mp4", urls.hd720URL)
        Assert.Equal(info.urlVideo, urls.hd720URL)
        Assert.Equal("", urls.hd1080URL)
        Assert.EndsWith("H264-240/video/x2mq7rz.mp4", urls.ldURL)
        Assert.EndsWith("H264-380/video/x2mq7rz.mp4", urls.sdURL)
        Assert.EndsWith("H264-480/video/x2mq7rz.mp4", urls.hqURL)
        Assert.Equal("video/mp4", Served(info.urlVideo))
        ' An address that names no video gives no page address and so no link.
        Assert.Equal("", Dailymotion.info.getContentUrlFromUrl("http://www.dailymotion.com/user/anna_vale/videos"))
        Dim noVideo As VideoInfo = av.GetInfo("http://www.dailymotion.com/user/anna_vale/videos")
        Assert.StartsWith("err:", noVideo.errInfo)
        Assert.Equal("", noVideo.urlVideo)
    End Sub

    <Fact>
    Public Sub ExistingParsersReadTheirSitesPages()
        Dim metacafe As VideoInfo = av.GetInfo("http://www.metacafe.com/watch/11223344/river_song/")
        Assert.Equal("Clip 11223344 - Video", metacafe.Title)
        Assert.StartsWith("http://cdn.metacafe.com/videos/11223344.mp4?__gda__=", metacafe.urlVideo)
        Assert.Equal("video/mp4", Served(metacafe.urlVideo))
        Dim veoh As VideoInfo = av.GetInfo("http://www.veoh.com/watch/v2066141QnRzTA8")
        Assert.Equal("Clip v2066141QnRzTA8 on Veoh", veoh.Title)
        Assert.Equal("http://content.veoh.com/media/v2066141QnRzTA8.mp4", veoh.urlVideo)
        Assert.Equal("video/mp4", Served(veoh.urlVideo))
    End Sub

    <Fact>
    Public Sub AbumAndIfengReachTheirOwnParsers()
        Assert.Equal("http://media.abum.com/video/src/5521.flv", av.GetInfo("http://www.abum.com/video/5521/river-song.html").urlVideo)
        Dim ifeng As VideoInfo = av.GetInfo("http://v.ifeng.com/news/world/201301/x43af2956652.shtml")
        Assert.Equal("Clip x43af2956652", ifeng.Title)
        Assert.Equal("http://v.ifeng.com/media/x43af2956652.mp4", ifeng.urlVideo)
    End Sub

    <Fact>
    Public Sub CommonFormSiteGivesTitleThumbnailAndLink()
        Dim info As VideoInfo = av.GetInfo("http://www.redtube.com/4411")
        Assert.Equal("", info.errInfo)
        Assert.Equal("Clip 4411", info.Title)
        Assert.Equal("http://www.redtube.com/thumbs/4411.jpg", info.urlImage)
        Assert.Equal(New Drawing.Size(120, 90), info.Image.Size)
        Assert.Equal("http://www.redtube.com/media/4411.mp4", info.urlVideo)
        Assert.Equal("mp4", info.ExtName)
        Assert.Equal("video/mp4", Served(info.urlVideo))
        Assert.Equal("http://www.redtube.com/4411", info.urlSource)
    End Sub

    <Fact>
    Public Sub PageTheSiteDoesNotKnowGivesAnErrorAndNoLink()
        Dim info As VideoInfo = av.GetInfo("http://www.redtube.com/")
        Assert.StartsWith("Exception:", info.errInfo)
        Assert.Contains("404", info.errInfo)
        Assert.Equal("", info.urlVideo)
    End Sub

    <Fact>
    Public Sub RequestsGoThroughGarvoViaProxyWhenItIsSet()
        GarvoVia.GarvoVia.Proxy = New WebProxy("127.0.0.1", 9)
        Try
            Dim info As VideoInfo = av.GetInfo("http://www.redtube.com/4411")
            Assert.StartsWith("Exception:", info.errInfo)
            Assert.Equal("", info.urlVideo)
        Finally
            GarvoVia.GarvoVia.Proxy = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub CheckVideoTypeGivesTheSitesIndex()
        Dim sites As String() = av.AllSupportedWebsites
        Assert.Equal({"# Unknown #", "youtube.com", "vimeo.com", "dailymotion.com", "metacafe.com"}, sites.Take(5))
        Assert.Equal(1, av.CheckVideoType("http://www.youtube.com/watch?v=k9Xb2qT"))
        Assert.Equal(Array.IndexOf(sites, "youtu.be"), av.CheckVideoType("http://youtu.be/k9Xb2qT"))
        Assert.Equal(Array.IndexOf(sites, "v.ifeng.com"), av.CheckVideoType("http://v.ifeng.com/news/world/201301/1a2b.shtml"))
        Assert.Equal(Array.IndexOf(sites, "redtube.com"), av.CheckVideoType("http://www.redtube.com/4411"))
        ' break.com counts only on its video pages.
        Assert.Equal(Array.IndexOf(sites, "break.com"), av.CheckVideoType("http://www.break.com/video/funny-cat-2551"))
        Assert.Equal(0, av.CheckVideoType("http://www.break.com/pictures/"))
        Assert.Equal(0, av.CheckVideoType("http://www.unknown-videos.example/watch/1"))
        Assert.Equal(0, av.CheckVideoType("not an address"))
    End Sub
End Class
