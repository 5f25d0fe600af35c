' Maps a video page URL to the module that extracts its video details, and decides whether a
' captured network response looks like downloadable media. GetInfo reduces the URL to a host key
' with getHost, first rewrites one episode site's URL through a lookup request, then dispatches by
' host in one large Select Case and fills urlSource. CheckVideoType and the website list
' properties use the same host key, so a host's position in AllSupportedWebsites is its type
' number, and index 0 means unknown. The shared helpers classify content types and extensions and
' recognise channel and playlist URLs. They also run the modal fetch and login dialogs that cache
' page HTML for sites needing a signed-in session.
Imports System.Text
Imports System.IO
Imports System.Drawing
Imports System.Net
Imports System.Web
Imports System.Windows.Forms


''' <summary>
''' Instance members hold the website lists and the URL dispatch. Shared members hold settings, the
''' login event and the stateless classification helpers, so callers can use those without creating
''' an instance.
''' </summary>
Public Class GarvoVia


    ''' <summary>
    ''' Raised through raiseEventNeedLogin whenever one of the five site modules wired up in GetInfo
    ''' raises its own needLogin, so a caller subscribes once here instead of to each module.
    ''' </summary>
    Public Shared Event onDownloadingVideoNeedLogin(ByVal url As String)
    ''' <summary>
    ''' Shared across all instances so the five module handlers are attached only once per process;
    ''' without it each GetInfo call would add another set of handlers and the event would fire
    ''' several times for one login request.
    ''' </summary>
    Shared isInitEvent As Boolean = False
    ''' <summary>
    ''' Filled and sorted by the constructor; AllSupportedWebsites reads it but returns a reordered
    ''' array built on each read.
    ''' </summary>
    Private _all_supported_websites() As String = Nothing
    Private _all_adult_websites() As String

    ''' <summary>
    ''' Case-insensitive membership test that lowers both sides, e.g. "YouTube.com" matches
    ''' "youtube.com"; an empty array gives False.
    ''' </summary>
    Private Function inArray(ByVal find As String, ByVal array() As String)
        For Each v As String In array
            If v.ToLower = find.ToLower Then
                Return True
            End If
        Next
        Return False
    End Function
    'sort video websites, first make unknown list
    ReadOnly Property AllSupportedWebsites() As String()
        Get
            ' Builds a fresh array on every read: first the custom-order entries in their written
            ' order, then each supported host not already among them, in the order the constructor
            ' sorted them. Example: "youtube.com" is in both lists, so it lands once at index 1.
            ' Because "# Unknown #" comes first, index 0 always stands for an unknown site in
            ' CheckVideoType.
            Dim i As Integer = 0
            Dim all As String() = Nothing
            'First custom order
            For Each c As String In _custom_order_websites
                ' ReDim Preserve grows the array by one slot while keeping earlier entries, since
                ' the final count is not known in advance.
                ReDim Preserve all(i)
                all(i) = c
                i += 1
            Next
            'Then other order
            For Each v As String In _all_supported_websites
                ' This check stops a host listed in both arrays from appearing twice.
                If inArray(v, _custom_order_websites) = False Then
                    ReDim Preserve all(i)
                    all(i) = v
                    i += 1
                End If
            Next
            Return all
        End Get
    End Property
    ''' <summary>
    ''' Hosts pinned to the front of AllSupportedWebsites. The entry "# Unknown #" must stay first
    ''' so that index 0 keeps meaning an unrecognised site.
    ''' </summary>
    Private _custom_order_websites() As String = New String() { _
    "# Unknown #", _
    "youtube.com", _
    "vimeo.com", _
    "dailymotion.com", _
    "metacafe.com"}



    ''' <summary>
    ''' Returns the same array the constructor built and sorted, not a copy, so any change a caller
    ''' makes to its elements is seen by later reads.
    ''' </summary>
    ReadOnly Property AllAdultWebsites() As String()
        Get
            Return _all_adult_websites
        End Get
    End Property
    ''' <summary>
    ''' Shared settings with defaults, so one value applies to every instance; Proxy starts as
    ''' Nothing, meaning no proxy is set here.
    ''' </summary>
    Public Shared Property ShowImage As Boolean = True
    Public Shared Property Proxy As WebProxy = Nothing
    ''' <summary>
    ''' Shared browser identification string; changing it affects every instance at once.
    ''' </summary>
    Public Shared Property UserAgent As String = "Mozilla/5.0 (Windows NT 6.1; rv:14.0) Gecko/20100101 Firefox/14.0.1"

    Sub New()
        _all_supported_websites = New String() { _
        "# Unknown #", _
        "123video.nl", _
        "13gb.com", _
        "2video.nl", _
        "on.aol.com", _
        "abcnews.go.com", _
        "abum.com", _
        "avhere.com", _
        "bangbros.com", _
        "blip.tv", _
        "bofunk.com", _
        "boreme.com", _
        "break.com", _
        "bullshitworld.com", _
        "collegehumor.com", _
        "craveonline.com", _
        "current.com", _
        "dailyhaha.com", _
        "dailymotion.com", _
        "dotsub.com", _
        "drunkcow.com", _
        "ebaumsworld.com", _
        "ehow.com", _
        "empflix.com", _
        "extremefunnyhumor.com", _
        "flowgo.com", _
        "freefunnyvideo.org", _
        "funatico.com", _
        "funnyearth.com", _
        "funnyhub.com", _
        "funnyjunk.com", _
        "funnyordie.com", _
        "funnyplace.org", _
        "funnyreign.com", _
        "fvrss.com", _
        "gaytube.com", _
        "glumbert.com", _
        "guzer.com", _
        "hornoxe.com", _
        "howcast.com", _
        "jizzhut.com", _
        "jokeroo.com", _
        "killsometime.com", _
        "last.fm", _
        "lemonzoo.com", _
        "lubetube.com", _
        "machovideo.com", _
        "photobucket.com", _
        "mediabum.com", _
        "metacafe.com", _
        "mofosex.com", _
        "monkeysee.com", _
        "movie2k.com", _
        "moviesand.com", _
        "plentyofvideos.com", _
        "porncor.com", _
        "pornfish.com", _
        "pornotube.com", _
        "pornrabbit.com", _
        "sextube.com", _
        "shufuni.com", _
        "spike.com", _
        "stupidvideos.com", _
        "tagtele.com", _
        "teachertube.com", _
        "timtube.com", _
        "tnaflix.com", _
        "tooshocking.com", _
        "toppeo.com", _
        "tv2.hu", _
        "veoh.com", _
        "vid2c.com", _
        "video.google.com", _
        "video.yahoo.com", _
        "xtube.com", _
        "videos.sapo.pt", _
        "videos.tf1.fr", _
        "vimby.com", _
        "vimeo.com", _
        "wat.tv", _
        "wideo.fr", _
        "xburro.com", _
        "xhamster.com", _
        "xvideohost.com", _
        "xvideos.com", _
        "xxxstash.com", _
        "yikers.com", _
        "youjizz.com", _
        "youporn.com", _
        "yourporntube.com", _
        "youtube.com", _
        "koostube.com", _
        "extremetube.com", _
        "yuvutu.com", _
        "clipfish.de", _
        "video.voila.fr", _
        "bundesliga.de", _
        "netzwelt.de", _
        "gamestar.de", _
        "golem.de", _
        "allocine.fr", _
        "spiegel.de", _
        "bild.de", _
        "sueddeutsche.de", _
        "mademan.com", _
        "aniboom.com", _
        "metatube.com", _
        "xnxx.com", _
        "porntube.com", _
        "redtube.com", _
        "euronews.net", _
        "4tube.com", _
        "videobash.com", _
        "liveleak.com", _
        "v.ifeng.com", _
        "ign.com", _
        "downloadepisodes.net", _
        "animefreak.tv", _
        "videa.hu", _
        "video.mediaset.it", _
        "lynda.com", _
        "youtu.be", _
        "drtuber.com", _
        "spankwire.com", _
        "pornerbros.com", _
        "beeg.com", _
        "godtube.com", _
        "xxxbunker.com", _
        "xxxtube.fr", _
        "porn.com", _
        "sunporno.com", _
        "facebook.com", _
        "youku.com", _
        "narutoget.com", _
        "himado.in", _
        "vevo.com", _
        "webinarwithjohn.com", _
        "udemy.com", _
        "safaribooksonline.com", _
        "pbs.org", _
        "english.cntv.cn", _
        "travelchannel.com", _
        "ndr.de", _
        "rutube.ru", _
        "c-spanvideo.org", _
        "c-span.org", _
        "edition.cnn.com", _
        "cliphunter.com", _
        "liveleak.com", _
        "tinypic.com", _
        "vube.com", _
        "keek.com", _
        "canalplus.fr", _
        "anitube.se", _
        "rai.tv", _
        "docs.google.com", _
        "daturaonline.com" _
        }
        ' Sorted through the Tools helper. The order only matters for the entries after the custom
        ' ones, since AllSupportedWebsites pulls the custom entries to the front wherever sorting
        ' puts them.
        _all_supported_websites = Tools.BubbleSort(_all_supported_websites)

        ' Hosts exposed through AllAdultWebsites, each also present in the supported list and as a
        ' Case label in GetInfo.
        _all_adult_websites = New String() { _
        "xburro.com", _
        "bangbros.com", _
        "empflix.com", _
        "gaytube.com", _
        "jizzhut.com", _
        "koostube.com", _
        "lubetube.com", _
        "mofosex.com", _
        "moviesand.com", _
        "porncor.com", _
        "pornfish.com", _
        "pornotube.com", _
        "pornrabbit.com", _
        "sextube.com", _
        "shufuni.com", _
        "timtube.com", _
        "tnaflix.com", _
        "vid2c.com", _
        "xhamster.com", _
        "xvideos.com", _
        "avhere.com", _
        "xtube.com", _
        "xvideohost.com", _
        "xxxstash.com", _
        "youjizz.com", _
        "youporn.com", _
        "yourporntube.com", _
        "yuvutu.com", _
        "extremetube.com", _
        "xnxx.com", _
        "porntube.com", _
        "redtube.com", _
        "4tube.com", _
        "drtuber.com", _
        "spankwire.com", _
        "pornerbros.com", _
        "beeg.com", _
        "xxxbunker.com", _
        "xxxtube.fr", _
        "porn.com", _
        "sunporno.com", _
        "cliphunter.com" _
        }
        ' Sorted the same way as the supported list so callers get a consistent ordering.
        _all_adult_websites = Tools.BubbleSort(_all_adult_websites)
    End Sub

    ''' <summary>
    ''' Turns a URL into the lowercase host key used by every lookup in this class, or "" when the
    ''' URL cannot be parsed. Most hosts are cut to their last two labels. A fixed set of hosts
    ''' whose subdomain identifies the service is returned whole, and two hosts are mapped to the
    ''' form used in the site lists.
    ''' </summary>
    Private Function getHost(ByVal url As String) As String
        '	获取视频域名
        Try
            ' A relative or malformed URL throws here and ends at the empty-string return, which
            ' GetInfo treats as an unknown site and CheckVideoType reports as 0.
            Dim uri As New Uri(url)
            Dim dns As String = uri.DnsSafeHost.ToLower
            Dim host As String = ""
            Dim hostOnly As String = ""
            host = uri.DnsSafeHost
            '	只获取一级域名+ 二级域名
            hostOnly = Tools.regGet(host, "[^.]+.[\w]+$").Trim.ToLower

            ' These hosts are matched on the full lowercased name because cutting them to two
            ' labels would give another key, e.g. "video.yahoo.com" would become "yahoo.com",
            ' which no Case in GetInfo handles.
            Select Case dns
                Case "videos.tf1.fr", "video.yahoo.com", "video.google.com", "videos.sapo.pt", "abcnews.go.com", "video.voila.fr", "v.ifeng.com", "on.aol.com", "english.cntv.cn", "edition.cnn.com", "docs.google.com"
                    Return dns
                ' Maps the www form of this host to the entry used in the site list and in
                ' GetInfo.
                Case "www.video.mediaset.it"
                    Return "video.mediaset.it"
                ' Maps the course subdomain to the key used by both the list and GetInfo.
                Case "my.safaribooksonline.com"
                    Return "safaribooksonline.com"
                Case Else
                    Return hostOnly
            End Select
        Catch ex As Exception
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Shared so it can be attached to the modules' shared events without an instance; it only
    ''' forwards the URL to onDownloadingVideoNeedLogin.
    ''' </summary>
    Private Shared Sub raiseEventNeedLogin(ByVal url As String)
        '	需要用户登录(只有facebook和youtube可能遇到)
        RaiseEvent onDownloadingVideoNeedLogin(url)
    End Sub

#Region "GetInfo"

    ''' <summary>
    ''' Resolves the host key, calls the matching site module's getInfo and returns its VideoInfo.
    ''' Hosts without a Case get an empty VideoInfo. The downloadepisodes.net path returns Nothing
    ''' whenever its lookup fails, so callers must handle a Nothing result.
    ''' </summary>
    Public Function GetInfo(ByVal url As String) As VideoInfo
        '	获取视频信息
        Dim host As String = getHost(url)
        'For only Downloadepisodes.net
        Dim episode_name As String = ""
        ' episode_name and filter_value stay empty unless the episode lookup fills them, and only
        ' the animefreak.tv case passes them on.
        Dim filter_value As String = ""

        '   使用较为特殊网站先处理location
        If host = "downloadepisodes.net" Then
            Dim end_string = url.Substring(url.LastIndexOf("/") + 1)
            If end_string <> "" Then
                Dim post_url As String = "http://www.downloadepisodes.net/get-video.php?id=" & end_string
                ' The reply is expected to be Base64 text; an empty reply is treated as a failed
                ' request.
                Dim res As String = EasyHttp.Send(post_url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                If res <> "" Then
                    res = Tools.Base64.Decoder(res)
                    If res <> "" Then
                        Dim out() As String = res.Split(New Char() {"#"c})
                        ' A reply without all three fields has no video to look up.
                        If out.Length < 3 Then Return Nothing
                        ' The resolved video URL replaces the original, so the host is recomputed
                        ' below and dispatch continues on the site it points to. It is also the
                        ' value later stored in urlSource.
                        url = out(0)
                        episode_name = out(1)
                        filter_value = out(2)
                        '   new host
                        host = getHost(url)
                    Else
                        '   base64 decode return empty string
                        Return Nothing
                    End If
                Else
                    '   post fail
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End If

        ' On the first call only, ties the five modules' needLogin events to raiseEventNeedLogin.
        ' The flag is set after all five AddHandler calls have run.
        If Not isInitEvent Then
            AddHandler udemy.needLogin, AddressOf raiseEventNeedLogin
            AddHandler lynda.needLogin, AddressOf raiseEventNeedLogin
            AddHandler Dailymotion.needLogin, AddressOf raiseEventNeedLogin
            AddHandler YouTube.needLogin, AddressOf raiseEventNeedLogin
            AddHandler FaceBook.needLogin, AddressOf raiseEventNeedLogin
            isInitEvent = True
        End If
        ' Stays Nothing only if a module returns Nothing; the Case Else branch always creates an
        ' object.
        Dim info As VideoInfo = Nothing

        ' Each Case label must equal a getHost result, so subdomain sites use their full host and
        ' the rest use two labels.
        Select Case host
            Case "godtube.com"
                info = godtube.getInfo(url)
            Case "clipfish.de"
                info = clipfish_de.getInfo(url)
            Case "video.voila.fr"
                info = voila_fr.getInfo(url)
            Case "bundesliga.de"
                info = bundesliga_de.getInfo(url)
            Case "netzwelt.de"
                info = netzwelt_de.getInfo(url)
            Case "gamestar.de"
                info = gamestar_de.getInfo(url)
            Case "golem.de"
                info = golem_de.getInfo(url)
            Case "allocine.fr"
                info = allocine_fr.getInfo(url)
            Case "spiegel.de"
                info = spiegel_de.getInfo(url)
            Case "bild.de"
                info = bild_de.getInfo(url)
            Case "sueddeutsche.de"
                info = sueddeutsche_de.getInfo(url)
            Case "ebaumsworld.com"
                info = eBaumsWorld.GetInfo(url)
            Case "mademan.com"
                info = mademan_com.getInfo(url)

            Case "lynda.com"
                info = lynda.getInfo(url)
            Case "video.mediaset.it"
                info = video_mediaset_it.GetInfo(url)

            Case "videa.hu"
                info = videa_hu.getInfo(url)
            Case "v.ifeng.com"
                info = v_ifeng_com.getInfo(url)
            Case "ign.com"
                info = ign_com.getInfo(url)
            Case "animefreak.tv"
                ' The only module given the episode name and filter from the downloadepisodes.net
                ' lookup.
                info = animefreak.getInfo(url, episode_name, filter_value)
            Case "liveleak.com"
                info = liveleak_com.getInfo(url)
            Case "videobash.com"
                info = videobash_com.getInfo(url)
            Case "4tube.com"
                info = _4tube_com.GetInfo(url)
            Case "euronews.net"
                info = euronews_net.getInfo(url)
            Case "redtube.com"
                info = RedTube.getInfo(url)
            Case "porntube.com"
                info = porntube_com.getInfo(url)
            Case "metatube.com"
                info = Metatube.getInfo(url)
            Case "aniboom.com"
                info = aniBoom.getInfo(url)
            Case "koostube.com"
                info = KoosTube.getInfo(url)
            Case "extremetube.com"
                info = ExtremeTube.GetInfo(url)

            Case "xburro.com"
                info = xBurro.getInfo(url)
            Case "bangbros.com"
                info = Bangbros.GetInfo(url)
            Case "empflix.com"
                info = Empflix.GetInfo(url)
            Case "gaytube.com"
                info = GayTube.getInfo(url)
            Case "jizzhut.com"
                info = jizzhut.getInfo(url)
            Case "lubetube.com"
                info = LubeTube.getInfo(url)
            Case "mofosex.com"
                info = mofosex.GetInfo(url)
            Case "moviesand.com"
                info = MoviesAnd.GetInfo(url)
            Case "porncor.com"
                info = PornCor.GetInfo(url)
            Case "pornfish.com"
                info = Pornfish.GetInfo(url)
            Case "pornotube.com"
                info = PornoTube.getInfo(url)
            Case "pornrabbit.com"
                info = PornRabbit.GetInfo(url)
            Case "sextube.com"
                info = SexTube.getInfo(url)
            Case "shufuni.com"
                info = Shufuni.GetInfo(url)
            Case "timtube.com"
                info = TimTube.getInfo(url)
            Case "tnaflix.com"
                info = TnAflix.getInfo(url)
            Case "vid2c.com"
                info = vid2c_com.GetInfo(url)
            Case "xhamster.com"
                info = Xhamster.getInfo(url)
            Case "xnxx.com"
                ' xnxx.com and xvideos.com share one module.
                info = Xvideos_XNXX.getInfo(url)
            Case "xvideos.com"
                info = Xvideos_XNXX.getInfo(url)
            Case "avhere.com"
                info = AVHere.GetInfo(url)
            Case "xtube.com"
                info = XTube.getInfo(url)
            Case "xvideohost.com"
                info = XVideohost.GetInfo(url)
            Case "xxxstash.com"
                info = XXXStash.GetInfo(url)
            Case "youjizz.com"
                info = YouJizz.GetInfo(url)
            Case "youporn.com"
                info = Youporn.getInfo(url)
            Case "yourporntube.com"
                info = YourPornTube.GetInfo(url)
            Case "yuvutu.com"
                info = yuvutu.getInfo(url)

            Case "bofunk.com"
                info = Bofunk.GetInfo(url)
            Case "boreme.com"
                info = BoreMe.GetInfo(url)
            Case "bullshitworld.com"
                info = BullshitWorld.GetInfo(url)
            Case "collegehumor.com"
                info = CollegeHumor.GetInfo(url)
            Case "craveonline.com"
                info = CraveOnline.GetInfo(url)
            Case "dailyhaha.com"
                info = DailyHaHa.GetInfo(url)
            Case "drunkcow.com"
                info = Drunkcow.GetInfo(url)
            Case "extremefunnyhumor.com"
                info = ExtremeFunnyHumor.GetInfo(url)
            Case "freefunnyvideo.org"
                info = FreeFunnyVideo.GetInfo(url)
            Case "funatico.com"
                info = funatico.getInfo(url)
            Case "funnyearth.com"
                info = FunnyEarth.GetInfo(url)
            Case "funnyhub.com"
                info = funnyhub.getInfo(url)
            Case "funnyjunk.com"
                info = funnyjunk.getInfo(url)
            Case "funnyordie.com"
                info = funnyordie.getInfo(url)
            Case "funnyplace.org"
                info = funnyplace.GetInfo(url)
            Case "funnyreign.com"
                info = FunnyReign.GetInfo(url)
            Case "fvrss.com"
                info = fvrss.GetInfo(url)
            Case "guzer.com"
                info = Guzer.GetInfo(url)
            Case "jokeroo.com"
                info = Jokeroo.GetInfo(url)
            Case "killsometime.com"
                info = KillSomeTime.GetInfo(url)
            Case "lemonzoo.com"
                info = Lemonzoo.GetInfo(url)
            Case "machovideo.com"
                info = MachoVideo.GetInfo(url)
            Case "mediabum.com"
                info = MediaBum.GetInfo(url)
            Case "plentyofvideos.com"
                info = PlentyofVideos.GetInfo(url)
            Case "stupidvideos.com"
                info = StupidVideos.GetInfo(url)
            Case "yikers.com"
                info = Yikers.GetInfo(url)

            Case "abcnews.go.com"
                info = ABCNews.GetInfo(url)
            Case "abum.com"
                info = aBum.GetInfo(url)
            Case "blip.tv"
                info = Blip.getInfo(url)
            Case "break.com"
                info = Break.getInfo(url)
            Case "current.com"
                info = CurrentTV.getInfo(url)
            Case "dailymotion.com"
                info = Dailymotion.getInfo(url)
            Case "dotsub.com"
                info = DotSub.GetInfo(url)
            Case "ehow.com"
                info = ehow.GetInfo(url)
            Case "flowgo.com"
                info = flowgo.getInfo(url)
            Case "tv2.hu"
                info = tv2_hu.GetInfo(url)

            Case "13gb.com"
                info = Gb13.GetInfo(url)
            Case "glumbert.com"
                info = glumbert.getInfo(url)
            Case "video.google.com"
                info = Google.getInfo(url)
            Case "hornoxe.com"
                info = hornoxe.getInfo(url)
            Case "howcast.com"
                info = howcast.GetInfo(url)
            Case "last.fm"
                info = lastfm.GetInfo(url)
            ' This host has a Case here but no entry in the supported list, so CheckVideoType
            ' reports it as 0 while GetInfo still dispatches it.
            Case "megavideo.com"
                info = Megavideo.getInfo(url)
            Case "metacafe.com"
                info = Metacafe.getInfo(url)
            ' getHost keeps "on.aol.com" whole, which is why this key has three labels.
            Case "on.aol.com" ',min5.com
                info = Min5.GetInfo(url)
            Case "monkeysee.com"
                info = monkeysee.GetInfo(url)
            Case "movie2k.com"
                info = Movie2k.GetInfo(url)
            Case "photobucket.com"
                info = photobucket.getInfo(url)
            Case "videos.sapo.pt" ',sapo.pt
                info = Sapopt.GetInfo(url)
            Case "spike.com"
                info = Spike.getInfo(url)
            Case "tagtele.com"
                info = Tagtele.GetInfo(url)
            Case "teachertube.com"
                info = TeacherTube.GetInfo(url)
            Case "videos.tf1.fr" ',wat.tv;wideo.fr;Tf1.fr;lci.fr
                info = TF1.GetInfo(url)
            Case "tooshocking.com"
                info = TooShocking.getInfo(url)
            Case "toppeo.com"
                info = Toppeo.GetInfo(url)
            Case "veoh.com"
                info = Veoh.getInfo(url)
            Case "123video.nl"
                info = video123.getInfo(url)
            Case "2video.nl"
                info = video2.getInfo(url)
            Case "vimby.com"
                info = vimby.GetInfo(url)
            Case "vimeo.com"
                info = Vimeo.getInfo(url)

            Case "wat.tv"
                info = WatTV.GetInfo(url)
            Case "wideo.fr"
                info = Wideo.GetInfo(url)
            Case "video.yahoo.com"
                info = Yahoo.getInfo(url)
            ' The full domain and the short-link domain go to the same module; getHost returns
            ' "youtu.be" for the short form.
            Case "youtube.com", "youtu.be"
                info = YouTube.GetInfo(url)
            Case "drtuber.com"
                info = drtuber.GetInfo(url)
            Case "spankwire.com"
                info = spankwire.GetInfo(url)
            Case "pornerbros.com"
                info = pornerbros.GetInfo(url)
            Case "beeg.com"
                info = beeg.GetInfo(url)
            Case "xxxbunker.com"
                info = xxxbunker.GetInfo(url)
            Case "xxxtube.fr"
                info = xxxtube.GetInfo(url)
            Case "porn.com"
                info = porn.GetInfo(url)
            Case "sunporno.com"
                info = sunporno.GetInfo(url)
            Case "facebook.com"
                info = FaceBook.GetInfo(url)
            Case "youku.com"
                info = YouKu.getInfo(url)
            Case "narutoget.com"
                info = Narutoget.GetInfo(url)
            Case "himado.in"
                info = Himado.getInfo(url)
            Case "vevo.com"
                info = vevo.getInfo(url)
            Case "webinarwithjohn.com"
                info = webinarwithjohn.getInfo(url)
            Case "udemy.com"
                info = udemy.GetInfo(url)
            Case "pbs.org"
                info = pbs_org.getInfo(url)
            Case "english.cntv.cn"
                info = cntv_cn.getInfo(url)
            Case "travelchannel.com"
                info = travelchannel.getInfo(url)
            Case "ndr.de"
                info = ndr_de.GetInfo(url)
            Case "rutube.ru"
                info = Rutube.getInfo(url)
            ' Both host forms of the site go to the same module.
            Case "c-spanvideo.org", "c-span.org"
                info = cspanVideo.getInfo(url)
            Case "edition.cnn.com"
                info = CNN.getInfo(url)
            Case "cliphunter.com"
                info = cliphunter.getInfo(url)
            Case "liveleak.com"
                info = liveleak.GetInfo(url)
            Case "tinypic.com"
                info = tinypic.GetInfo(url)
            Case "vube.com"
                info = vube.GetInfo(url)
            Case "keek.com"
                info = keek.GetInfo(url)
            Case "canalplus.fr"
                info = canalplus.getInfo(url)
            Case "anitube.se"
                info = anitube.getInfo(url)
            Case "rai.tv"
                info = raitv.getInfo(url)
            Case "docs.google.com"
                info = DocsGoogleCom.GetInfo(url)
            Case "daturaonline.com"
                info = Daturaonline.GetInfo(url)
            ' Unknown hosts get an empty VideoInfo rather than Nothing, so the line after the
            ' Select still has an object to fill.
            Case Else
                info = New VideoInfo
        End Select

        ' Makes sure the result records a source page; after the episode lookup this is the
        ' resolved URL, not the one passed in.
        If info.urlSource = "" Then info.urlSource = url
        Return info
    End Function
#End Region

    ''' <summary>
    ''' Returns the position of the URL's host in AllSupportedWebsites, or 0, which is also the
    ''' position of "# Unknown #". Two hosts also need a path check: break.com counts only when
    ''' "/video/" is in the URL, and rai.tv only when "/dl/" is. Without that path they fall out of
    ''' the loop and give 0.
    ''' </summary>
    Public Function CheckVideoType(ByVal url As String) As Integer
        '	检查视频种类, 是youtube, 还是bangbros?
        '	返回种类在AllSupportedWebsites的index + 1
        Try
            Dim host As String = Me.getHost(url)
            If host <> "" Then
                ' Both sides are compared lowercase, and the index follows the reordered list, so
                ' a youtube.com URL gives 1.
                For index As Integer = 0 To Me.AllSupportedWebsites.Length - 1
                    If Me.AllSupportedWebsites(index).ToLower = host Then
                        If host = "break.com" Then
                            If url.Contains("/video/") Then
                                Return index
                            End If
                        ElseIf host = "rai.tv" Then
                            If url.Contains("/dl/") Then
                                Return index
                            End If
                        Else
                            Return index
                        End If
                    End If
                Next
                '   没有找到结果， 则返回0
                Return 0
            Else
                Return 0
            End If
        Catch ex As Exception
            ' Any failure is reported as an unknown site, 0.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Picks a file extension without the dot from a Content-Type by testing substrings in a fixed
    ''' order, then falls back to the extension in the URL path. It returns "" when neither gives
    ''' one. Order matters because types overlap: "3gpp2" is tested before "3gp", so "video/3gpp2"
    ''' gives "3g2", not "3gp".
    ''' </summary>
    Public Shared Function GetExtname(ByVal type As String, ByVal url As String) As String
        '    获取数据文件后缀名
        type = type.ToLower.Trim
        ' This content type is recognised only together with "interia.pl" in the URL, and is
        ' mapped to flv.
        If type = "application/int-pl" AndAlso url.Contains("interia.pl") Then
            '   Dailyspecial
            '   content_type:application/int-pl
            Return "flv"
        ElseIf type.Contains("x-shockwave-flash") Then
            ' Flash content is matched before the video branch.
            Return "swf"
        ElseIf type.Contains("application/vnd.apple.mpegurl") Then
            ' A playlist type; CheckCanRecordContentType accepts an "m3u8" result at once.
            Return "m3u8"
        ElseIf type.StartsWith("video") Then
            '   http://video.yahoo.com/watch/5594417/14192542
            '   content_type:video/fl4f
            If type.Contains("f4m") Then Return "f4m"
            ' E.g. "video/mp4" gives "mp4", while "video/x-flv" fails every earlier test and gives
            ' "flv" further down.
            If type.Contains("mp4") Then Return "mp4"
            If type.Contains("3gpp2") Then Return "3g2"
            If type.Contains("3gp") Then Return "3gp"
            If type.Contains("h261") Then Return "h261"
            If type.Contains("h263") Then Return "h263"
            ' "video/mpeg" gives "mpeg"; it is tested after the mp4 and 3gp checks.
            If type.Contains("mpeg") Then Return "mpeg"
            If type.Contains("ogg") Then Return "ogg"
            If type.Contains("quicktime") Then Return "mov"
            If type.Contains("mov") Then Return "mov"
            If type.Contains("avi") Then Return "avi"
            If type.Contains("asf") Then Return "asf"
            If type.Contains("wmv") Then Return "wmv"
            If type.Contains("f4v") Then Return "f4v"
            If type.Contains("flv") Then Return "flv"
            If type.Contains("m4v") Then Return "m4v"
            ' "video/x-msvideo" is another name for AVI.
            If type.Contains("msvideo") Then Return "avi"
            If type.Contains("webm") Then Return "webm"
            If type.Contains("f4f") Then Return "f4f"
        End If
        ' A video type with no match falls through to here, fails this test too, and goes on to
        ' the URL path.
        If type.StartsWith("audio") Then
            If type.Contains("midi") Then
                Return "midi"
            ElseIf type.Contains("ogg") Then
                Return "ogg"
            ElseIf type.Contains("m4v") Then
                Return "m4v"
            ElseIf type.Contains("aac") Then
                Return "aac"
            ElseIf type.Contains("aiff") Then
                Return "aiff"
            ElseIf type.Contains("wma") Then
                Return "wma"
            ElseIf type.Contains("realaudio") Then
                Return "ram"
            ElseIf type.Contains("wav") Then
                Return "wav"
            ElseIf type.Contains("mp3") Then
                Return "mp3"
            ElseIf type.Contains("mp2") Then
                Return "mp2"
            ElseIf type.Contains("mpeg") Then
                ' "audio/mpeg" contains neither "mp3" nor "mp2", so it reaches this branch and
                ' maps to mp3.
                Return "mp3"
            ElseIf type.Contains("mp4") Then
                ' "audio/mp4" gives "mp4a".
                Return "mp4a"
            End If
        End If

        '   url path
        Try
            Dim l As New Uri(url)
            Dim path As String = l.AbsolutePath
            Dim t As String = IO.Path.GetExtension(path)
            If t <> "" Then
                ' GetExtension keeps the dot, e.g. ".flv"; trimming it gives every return the same
                ' dot-free form.
                Return t.Trim(New Char() {"."c})
            End If
        Catch ex As Exception
            ' An unparsable URL gives "".
            Return ""
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Media extensions with a leading dot. CheckCanRecordContentType uses them to accept responses
    ''' whose content type alone does not mark them as media, adding the dot to its own value before
    ''' comparing. The list is shared and settable, so replacing it changes the rule for every
    ''' caller.
    ''' </summary>
    Public Shared Property extNameAllMediaFile() As String() = New String() {".mp4", ".m4b", ".m4v", ".mp4v", ".3gp", ".3g2", ".mov", ".qt", ".ogm", ".ogg", ".flv", ".f4v", ".avi", ".asf", ".mp2", ".mp3", ".wma", ".wav", ".aac", ".m4a", ".m4p", ".mpeg", ".mpg", ".mpeg4", ".xvid", ".divx", ".h.264", ".dat", ".wmv", ".m1v", ".m2v", ".asf", ".vob", ".psp", ".vcd", ".mkv", ".mks", ".mka", ".swf", ".rm", ".rmvb", ".dpg", ".ts", ".webm", ".ape", ".au", ".h264", ".hlv", ".m3u8", ".f4m"}

    ''' <summary>
    ''' Rebuilds a watch-page URL from a get_video_info style URL by reading its video_id query
    ''' value. The input comes back unchanged if the host is not YouTube's, if video_id is missing
    ''' or empty, or if the URL cannot be parsed.
    ''' </summary>
    Public Shared Function getYouTubeWatchUrlFromGetVideoInfoUrl(ByVal url As String) As String
        '	获取youtube视频页面地址, 从get_video_info的url来分析
        '	view-source:http://www.youtube-nocookie.com/get_video_info?video_id=_j7rKJu91GE&width=450&height=349
        Try
            Dim uri As New Uri(url)
            If uri.Host.Contains("youtube.com") OrElse uri.Host.Contains("youtu.be") Then
                ' A missing key yields Nothing from the Hashtable, which VB compares equal to "",
                ' so the branch below is skipped.
                Dim video_id As String = Tools.parseQueryString(uri).Item("video_id")
                If video_id <> "" Then
                    ' Strips a leftover "video_id=" prefix if the parsed value still carries one.
                    video_id = video_id.Replace("video_id=", "")
                    url = String.Format("http://www.youtube.com/watch?v={0}", video_id)
                    Return url
                End If
            End If
        Catch ex As Exception
            '   bypass error
        End Try
        Return url
    End Function

    ''' <summary>
    ''' Decides whether a URL points to a set of videos (channel, user, playlist or course) rather
    ''' than a single video, using a separate rule for each host. Any other host, or a URL that
    ''' cannot be parsed, gives False.
    ''' </summary>
    Public Shared Function isVideoChannelUrl(ByVal url As String) As Boolean
        ' YouTube
        '   http://www.youtube.com/user/studio71ent/videos
        ' Vevo
        '   http://www.vevo.com/watch/playlist360-mosh-videos
        ' safaribooksonline.com
        '   http://my.safaribooksonline.com/9781466590144
        ' lynda.com
        '   http://www.lynda.com/Cascading-Style-Sheets-tutorials/CSS-Web-Design-Fundamentals/2679-2.html?lpk4=292663
        '   http://www.lynda.com/Cascading-Style-Sheets-tutorials/292663-2.html

        ' rai.tv
        '   http://www.la7.it/inmezzoagliuomini/rivedila7/ddpextra-inmezzoagliuominifuoricampo-05062013-148791
        '   http://www.la7.it/dl/replaytv/60079/1
        '	http://www.la7.it/dl/replaytv/utente/60133/2019/1
        Try
            Dim uri As New Uri(url)
            If uri.Host.ToLower.Contains("youtube.com") Then
                Dim absolutePath As String = uri.AbsolutePath
                '   包括user, channel, playlist 都可以直接下载
                If absolutePath.StartsWith("/channel") OrElse absolutePath.StartsWith("/user") OrElse absolutePath.StartsWith("/playlist") Then
                    Return True
                End If
            End If
            If uri.Host.ToLower.Contains("vevo.com") Then
                Dim absolutePath As String = uri.AbsolutePath
                If absolutePath.StartsWith("/watch/playlist") Then
                    '   判断为playlist
                    Return True
                End If
            End If
            If uri.Host.ToLower.Contains("safaribooksonline.com") Then
                ' A run of 5 to 20 digits anywhere in the path, e.g. "/9781466590144", marks a
                ' course page.
                Dim lpk As String = Tools.regGet(uri.AbsolutePath, "\d{5,20}")
                '   如果存在编号, 则判断为课程页面
                Return lpk <> ""
            End If
            If uri.Host.ToLower.Contains("lynda.com") Then
                ' An lpk4 query value marks a single lesson inside a course, so it takes priority
                ' over the digit test below: "...2679-2.html?lpk4=292663" gives False.
                Dim lpk4 As String = Tools.regGet(uri.PathAndQuery, "lpk4=\d+")
                If lpk4 <> "" Then Return False
                ' Otherwise any run of 3 or more digits marks a course, e.g.
                ' "/Cascading-Style-Sheets-tutorials/292663-2.html" gives True through "292663".
                Dim lpk As String = Tools.regGet(uri.PathAndQuery, "\d{3,20}")
                If lpk <> "" Then
                    Return True
                Else
                    Return False
                End If
            End If
            If uri.Host.ToLower.Contains("rai.tv") Then
                ' Tested against the whole URL string, not only the path.
                If url.Contains("/dl/replaytv/") Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Extracts the playlist code, or the channel or user name, from a URL already accepted by
    ''' isVideoChannelUrl, and reports which it is through isPlaylist. There is no Try here, so a
    ''' malformed URL throws to the caller. When "" is returned, isPlaylist keeps whatever value the
    ''' caller passed.
    ''' </summary>
    Public Shared Function getYouTubeChannelID(ByVal url As String, ByRef isPlaylist As Boolean) As String
        '  获取youttube频道id, 首先必须判断是否为频道
        ' http://www.youtube.com/channel/HC-_YFt6Eq4w6/videos
        '   playlist
        ' http://www.youtube.com/playlist?list=...
        Dim uri As New Uri(url)
        If uri.AbsolutePath.StartsWith("/playlist") Then
            ' E.g. "/playlist?list=PLabc-1" gives "PLabc-1". The pattern allows letters, digits,
            ' underscore and hyphen, and Replace drops the "list=" prefix.
            Dim listCode As String = Tools.regGet(uri.PathAndQuery, "list=[\w\-]+").Replace("list=", "").Trim
            isPlaylist = True
            Return listCode
        Else
            ' The segments of "/channel/abc/videos" are "/", "channel/", "abc/" and "videos", so
            ' index 2 holds the id or user name, and its trailing slash is removed.
            If uri.Segments.Length >= 3 Then
                Dim channelCode As String = uri.Segments(2).Replace("/", "")
                isPlaylist = False
                Return channelCode
            End If
        End If
        Return ""
    End Function

#Region "YouTube get_video_info testing"
    Public Shared Function isYouTubeGetVideoInfoUrl(ByRef url As String) As Boolean
        '   利用这个方法来测试
        Try
            Dim uri As New Uri(url)
            If uri.Host.Contains("youtube.com") OrElse uri.Host.Contains("youtu.be") Then
                Dim querys As Hashtable = Tools.parseQueryString(uri)
                ' A URL that also carries ad_type is rejected even when it has a video_id.
                If querys.ContainsKey("video_id") AndAlso (Not querys.ContainsKey("ad_type")) Then
                    '   需要同时满足下面2个条件： 1. 存在video_id，2. 不存在ad_type
                    Dim videoId As String = querys.Item("video_id")
                    url = String.Format("http://www.youtube.com/get_video_info?video_id={0}", videoId)
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Decides whether a captured response should be recorded as media. Site-specific URL rules run
    ''' first and can accept or reject at once. Otherwise the content type or the URL extension must
    ''' mark the response as media, its extension must not be on the exclusion list, and its
    ''' Content-Length must be numeric and larger than above_length kilobytes. Any exception gives
    ''' False.
    ''' </summary>
    Public Shared Function CheckCanRecordContentType(ByVal url As String, ByVal content_type As String, ByVal content_length As String, ByVal above_length As Integer, Optional ByVal exclude_enable As Boolean = False, Optional ByVal exclude_type As String = "") As Boolean
        ' 是否可以记录contentType
        ' content_type的类型: video, audio, flash, application/octet-stream
        ' content_length: 文件大小
        ' above_length: 超过KB
        ' url: 检查视频链接, 如果url满足条件, 则不检查content_type
        ' exclude_enable: 开启排除类型
        ' exclude_type: 排除的类型 f4v用逗号分隔
        Try
            Dim allow As Boolean = False
            Dim uri As New Uri(url)
            '   首先检查DM那边的下载链接, 排除以下链接: cselkc42.dmcdn.net/sec(11qHbFqD4aBKevhC1CLeMg)/100327/video/k01UnG8vxBgCr.mp4
            If uri.Host.Contains("dmcdn.net") Then
                ' Matches signed dmcdn.net links that have a "/sec(...)" token followed by
                ' "/video/" and digits; such links are rejected outright.
                Dim checkDMCDN As String = Tools.regGet(url, "(dailymotion.com|dmcdn.net)/sec\(\w+\).*/video/\d+")
                If checkDMCDN <> "" Then
                    Return False
                End If
            End If

            '  检查dailymotion.com的ManifestFile链接: http://www.dailymotion.com/cdn/manifest/video/x16hr7_gag_fail.m3u8
            '  只排除dailymotion.com
            If uri.Host.Contains("dailymotion.com") Then
                ' A manifest link ending in ".mnft" under a "/video/" path is accepted without
                ' checking type or size.
                Dim checkDMManifestFile As String = Tools.regGet(url, "dailymotion.com/.*/video/\w+\.mnft")
                If checkDMManifestFile <> "" Then
                    Return True
                End If
            End If

            '   判断是否为YouTube get_video_info
            If isYouTubeGetVideoInfoUrl(url) Then
                Return True
            End If

            content_type = content_type.ToLower.Trim
            ' Video, audio and Flash types set allow, but the response must still pass the
            ' exclusion and size checks below.
            If content_type.Contains("video") Or content_type.Contains("audio") Or content_type.Contains("x-shockwave-flash") Then
                ' Types containing "f4f" are rejected outright, even though they are video types.
                If content_type.Contains("f4f") Then Return False
                '   http://vroom.fm/audioplayer_music_player_uk/#
                allow = True
                ' A WMV type from a URL that mentions "asx" is accepted at once, skipping the size
                ' check.
                If content_type.Contains("x-ms-wmv") AndAlso url.Contains("asx") Then
                    '   windows media player
                    '	http://www.bbc.co.uk/news/magazine-22716244
                    Return True
                End If
            End If

            ' These two kewego patterns give a fixed answer whatever the type: a stream request
            ' with an app token is accepted, and a key-encoded player URL is rejected.
            If Tools.regGet(url, "api.kewego.com.*getStream.*appToken.*") <> "" Then
                Return True
            End If

            If Tools.regGet(url, "v.kewego.com.*key%3D.*") <> "" Then
                Return False
            End If

            ' content_type was lowercased above, so GetExtname receives the normalised value; ext
            ' may come from the type or from the URL path.
            Dim ext As String = GetExtname(content_type, url)

            ' A path containing "videoplayback" is let through to the exclusion and size checks,
            ' and ext is replaced by a marker that matches no listed extension.
            If uri.AbsolutePath.Contains("videoplayback") Then
                ext = "videoplayback"
                allow = True
            End If
            ' Playlist and manifest results are accepted here, skipping both the exclusion and the
            ' size checks.
            If ext = "m3u8" OrElse ext = "f4m" Then
                Return True
            End If
            ' Only matters when the type did not already set allow. E.g.
            ' "application/octet-stream" with a URL ending in "clip.mp4" gives ext "mp4", which
            ' becomes ".mp4" and matches the list.
            If ext <> "" Then
                If allow = False Then
                    '  http://content.video.virginmedia.com/videos/V0142494, m3u8, video
                    '	有的amazon可能有2种以上的type
                    ' application/octet-stream跟video一样
                    ext = "." + ext
                    ' The loop runs over the whole list and only ever sets allow to True.
                    For Each s As String In extNameAllMediaFile
                        If ext = s Then
                            allow = True
                        End If
                    Next
                End If
            End If


            If allow Then
                '   enable exclude
                If exclude_enable Then
                    If exclude_type <> "" Then
                        ' exclude_type is a comma list such as "f4v, webm"; each entry is trimmed
                        ' and lowercased before the compare.
                        Dim exclude() As String = exclude_type.Split(New Char() {","c})
                        ' exclude_type entries (such as "f4v") are compared with ext without the
                        ' leading dot that it has when allow came from the extension list above.
                        If ext <> "" Then
                            For Each s As String In exclude
                                If ext.TrimStart("."c) = s.ToLower.Trim Then
                                    allow = False
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If

            '   检查内容大小
            If allow Then
                ' Size gate: Content-Length must be present, numeric and above above_length * 1024
                ' bytes. Example: above_length 500 gives 512000, so "600000" passes, while
                ' "400000", "" and "unknown" are all rejected.
                If content_length <> "" Then
                    If IsNumeric(content_length) Then
                        ' VB converts the string to a number for this comparison; a length equal
                        ' to the limit is rejected.
                        If content_length > (above_length * 1024) Then
                            allow = True
                        Else
                            allow = False
                        End If
                    Else
                        allow = False
                    End If
                Else
                    allow = False
                End If
            End If

            Return allow
        Catch ex As Exception
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Prepares page HTML for sites that may need a signed-in session. For a matching host it shows
    ''' a modal fetch dialog and tries to extract a video URL from the HTML. If none is found, it
    ''' shows that site's login dialog, records the result and fetches again, then caches any
    ''' non-empty HTML on the site's info object, keyed by URL. It returns False only after showing
    ''' an error for a URL that cannot be turned into a content URL; every other path, exceptions
    ''' included, returns True.
    ''' </summary>
    Public Shared Function checkNeedLogin(ByVal url As String, ByVal appName As String, ByVal appLogo As Icon) As Boolean
        '	网站需要登录
        '	目前包含facebook, youtube
        '	返回True, 表示可以继续下去, False为如果没有获得videoUrl则中断
        Try
            Dim uri As New Uri(url)
            Dim html As String = ""
            Dim videoUrl As String = ""
            ' Only photo pages are handled for this host; other facebook.com URLs skip this block.
            If uri.Host.ToLower.Contains("facebook.com") And url.Contains("photo.php") Then
                '   fackbook
                Dim f As New frmWebFetchHtml(appLogo, url, url)
                ' The fetch dialog is modal, and its Html is read only when it closes with OK, so
                ' a cancelled fetch leaves html empty.
                If f.ShowDialog() = DialogResult.OK Then
                    html = f.Html
                    '   fetch videoUrl
                    videoUrl = FaceBook.info.getVideoUrlFromHtml(html)
                End If
                '   没有获得videoUrl, 则尝试登录页面操作
                If videoUrl = "" Then
                    ' A login is offered only when the first fetch produced no video URL;
                    ' isLoggedIn records whether the login dialog returned OK.
                    Dim logF As New frmWebLogin(appLogo, FaceBook.info.loginUrl, FaceBook.info.loggedinSuccessFlag, FaceBook.info.loginWindowSize)
                    If logF.ShowDialog() = DialogResult.OK Then
                        '   已登录
                        FaceBook.info.isLoggedIn = True
                    Else
                        FaceBook.info.isLoggedIn = False
                    End If
                    ' After a login the page is fetched again, so the cached HTML comes from the
                    ' signed-in session; the video URL is not extracted a second time.
                    If FaceBook.info.isLoggedIn Then
                        '   重新加载html
                        f = New frmWebFetchHtml(appLogo, url, url)
                        If f.ShowDialog() = DialogResult.OK Then
                            html = f.Html
                        End If
                    End If
                End If
                '   添加hashtable
                If html <> "" Then
                    ' The HTML is cached even when the login failed, as long as the first fetch
                    ' returned some.
                    FaceBook.info.addHashTable(url, html)
                End If
            End If
            ' Tests the raw URL for the short-link domain rather than the host, so "youtu.be"
            ' anywhere in the URL enters this block.
            If uri.Host.ToLower.Contains("youtube.com") OrElse url.Contains("youtu.be") Then
                '   Youtube
                Dim f As New frmWebFetchHtml(appLogo, url, url)
                If f.ShowDialog() = DialogResult.OK Then
                    html = f.Html
                    '   fetch videoUrl
                    videoUrl = YouTube.info.getVideoUrlFromHtml(html)
                End If
                '   没有获得videoUrl, 则尝试登录页面操作
                If videoUrl = "" Then
                    Dim logF As New frmWebLogin(appLogo, YouTube.info.loginUrl, YouTube.info.loggedinSuccessFlag, YouTube.info.loginWindowSize)
                    If logF.ShowDialog() = DialogResult.OK Then
                        '   已登录
                        YouTube.info.isLoggedIn = True
                    Else
                        YouTube.info.isLoggedIn = False
                    End If
                    If YouTube.info.isLoggedIn Then
                        '   重新加载html
                        f = New frmWebFetchHtml(appLogo, url, url)
                        If f.ShowDialog() = DialogResult.OK Then
                            html = f.Html
                        End If
                    End If
                End If
                '   添加hashtable
                If html <> "" Then
                    YouTube.info.addHashTable(url, html)
                End If
            End If
            ' This site and the three below fetch a derived content URL instead of the page
            ' itself; an empty content URL means the URL format is not recognised.
            If uri.Host.ToLower.Contains("dailymotion.com") And url.Contains("video") Then
                '   Dailymotion
                Dim contentUrl As String = Dailymotion.info.getContentUrlFromUrl(url)
                If contentUrl <> "" Then
                    ' The dialog loads contentUrl and also receives the original url as its second
                    ' argument.
                    Dim f As New frmWebFetchHtml(appLogo, contentUrl, url)
                    If f.ShowDialog() = DialogResult.OK Then
                        html = f.Html
                        '   fetch videoUrl
                        videoUrl = Dailymotion.info.getVideoUrlFromHtml(html)
                    End If
                    '   没有获得videoUrl, 则尝试登录页面操作
                    If videoUrl = "" Then
                        Dim logF As New frmWebLogin(appLogo, Dailymotion.info.loginUrl, Dailymotion.info.loggedinSuccessFlag, Dailymotion.info.loginWindowSize)
                        If logF.ShowDialog() = DialogResult.OK Then
                            '   已登录
                            Dailymotion.info.isLoggedIn = True
                        Else
                            Dailymotion.info.isLoggedIn = False
                        End If
                        If Dailymotion.info.isLoggedIn Then
                            '   重新加载html
                            f = New frmWebFetchHtml(appLogo, contentUrl, url)
                            If f.ShowDialog() = DialogResult.OK Then
                                html = f.Html
                            End If
                        End If
                    End If
                    '   添加hashtable
                    If html <> "" Then
                        ' Cached under both the original and the content URL, so a lookup by
                        ' either one finds it.
                        Dailymotion.info.addHashTable(url, html)
                        Dailymotion.info.addHashTable(contentUrl, html)
                    End If
                Else
                    '   Wrong url format
                    Call showErrorVideoUrl(url, Dailymotion.info.exampleUrl, appName)
                    ' Returning False tells the caller to stop, because no page was fetched.
                    Return False
                End If
            End If
            ' Any host containing "lynda.com" enters here, unlike the udemy block below, which
            ' needs the exact www host.
            If uri.Host.ToLower.Contains("lynda.com") Then
                '   lynda
                Dim contentUrl As String = lynda.info.getContentUrlFromUrl(url)
                If contentUrl <> "" Then
                    Dim f As New frmWebFetchHtml(appLogo, contentUrl, url)
                    If f.ShowDialog() = DialogResult.OK Then
                        html = f.Html
                        '   fetch videoUrl
                        videoUrl = lynda.info.getVideoUrlFromHtml(html, url)


                    End If
                    '   没有获得videoUrl, 则尝试登录页面操作
                    If videoUrl = "" OrElse videoUrl = "some_videos_need_to_login_to_download" Then
                        ' The module returns a marker string when some videos need an account, and
                        ' that marker leads to the login path just as an empty result does.
                        Dim logF As New frmWebLogin(appLogo, lynda.info.loginUrl, lynda.info.loggedinSuccessFlag, lynda.info.loginWindowSize)
                        If logF.ShowDialog() = DialogResult.OK Then
                            '   已登录
                            lynda.info.isLoggedIn = True
                        Else
                            lynda.info.isLoggedIn = False
                        End If
                        If lynda.info.isLoggedIn Then
                            '   重新加载html
                            f = New frmWebFetchHtml(appLogo, contentUrl, url)
                            If f.ShowDialog() = DialogResult.OK Then
                                html = f.Html
                            End If
                        End If
                    End If

                    '   添加hashtable
                    If html <> "" Then
                        lynda.info.addHashTable(url, html)
                    End If
                Else
                    Call showErrorVideoUrl(url, lynda.info.exampleUrl, appName)
                    Return False
                End If
            End If
            ' Exact host match, so "udemy.com" without www skips this block.
            If uri.Host.ToLower = "www.udemy.com" Then
                Dim contentUrl As String = udemy.info.getContentUrlFromUrl(url)
                If contentUrl <> "" Then
                    Dim f As New frmWebFetchHtml(appLogo, contentUrl, url)
                    If f.ShowDialog() = DialogResult.OK Then
                        html = f.Html
                        '   fetch videoUrl
                        videoUrl = udemy.info.getVideoUrlFromHtml(html)
                    End If
                    '   没有获得videoUrl, 则尝试登录页面操作
                    If videoUrl = "" Then
                        Dim logF As New frmWebLogin(appLogo, udemy.info.loginUrl, udemy.info.loggedinSuccessFlag, udemy.info.loginWindowSize)
                        If logF.ShowDialog() = DialogResult.OK Then
                            '   已登录
                            udemy.info.isLoggedIn = True
                        Else
                            udemy.info.isLoggedIn = False
                        End If
                        If udemy.info.isLoggedIn Then
                            '   重新加载html
                            f = New frmWebFetchHtml(appLogo, contentUrl, url)
                            If f.ShowDialog() = DialogResult.OK Then
                                html = f.Html
                            End If
                        End If
                    End If
                    '   添加hashtable
                    If html <> "" Then
                        udemy.info.addHashTable(url, html)

                    End If
                Else
                    Call showErrorVideoUrl(url, udemy.info.exampleUrl, appName)
                    Return False
                End If
            End If
            ' Three host forms of the same site are accepted.
            If uri.Host.ToLower = "my.safaribooksonline.com" OrElse uri.Host.ToLower = "www.safaribooksonline.com" OrElse uri.Host.ToLower = "safaribooksonline.com" Then
                Dim contentUrl As String = safaribooksonline.info.getContentUrlFromUrl(url)
                If contentUrl <> "" Then
                    Dim f As New frmWebFetchHtml(appLogo, contentUrl, url)
                    If f.ShowDialog() = DialogResult.OK Then
                        html = f.Html
                        '   fetch videoUrl
                        videoUrl = safaribooksonline.info.getVideoUrlFromHtml(html)
                    End If
                    '   没有获得videoUrl, 则尝试登录页面操作
                    If videoUrl = "" Then
                        Dim logF As New frmWebLogin(appLogo, safaribooksonline.info.loginUrl, safaribooksonline.info.loggedinSuccessFlag, safaribooksonline.info.loginWindowSize)
                        If logF.ShowDialog() = DialogResult.OK Then
                            '   已登录
                            safaribooksonline.info.isLoggedIn = True
                        Else
                            safaribooksonline.info.isLoggedIn = False
                        End If
                        If safaribooksonline.info.isLoggedIn Then
                            '   重新加载html
                            f = New frmWebFetchHtml(appLogo, contentUrl, url)
                            If f.ShowDialog() = DialogResult.OK Then
                                html = f.Html
                            End If
                        End If
                    End If
                    '   添加hashtable
                    If html <> "" Then
                        safaribooksonline.info.addHashTable(url, html)
                    End If
                Else
                    Call showErrorVideoUrl(url, safaribooksonline.info.exampleUrl, appName)
                    Return False
                End If
            End If


        Catch ex As Exception
        End Try
        ' Reached for unrelated hosts, completed flows and swallowed exceptions alike.
        Return True
    End Function

    ''' <summary>
    ''' Shows the bad URL and an example in a critical message box. With url "x" and example "y",
    ''' the text is "Error: video url is incorrect!", then "x", a blank line, then "For example: y".
    ''' </summary>
    Private Shared Sub showErrorVideoUrl(ByVal url As String, ByVal exampleUrl As String, ByVal appName As String)
        '	错误视频链接
        Dim msg As String = String.Format("Error: video url is incorrect!{0}{1}{2}{3}For example: {4}", vbCrLf, url, vbCrLf, vbCrLf, exampleUrl)
        ' MsgBox is modal, so the calling flow waits until the user clicks OK.
        MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, appName)
    End Sub


End Class
