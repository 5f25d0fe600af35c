' Stand-in for the video sites whose pages GarvoVia.GetInfo reads: each page is built from the
' video id in the requested address and links a clip and a thumbnail that the same site serves.
Imports System.Drawing
Imports System.Security.Cryptography
Imports System.Web

Public Module VideoPages
    ''' <summary>A 120x90 JPEG thumbnail, coloured after the id.</summary>
    Public Function Thumbnail(ByVal id As String) As Response
        Using picture As New Bitmap(120, 90), g As Graphics = Graphics.FromImage(picture), ms As New MemoryStream()
            g.Clear(Color.FromArgb(Token(id).GetHashCode() Or &HFF000000))
            picture.Save(ms, Imaging.ImageFormat.Jpeg)
            Return Response.File(ms.ToArray(), "image/jpeg")
        End Using
    End Function

    ''' <summary>A two-second clip in the format of the extension.</summary>
    Public Function Clip(ByVal extension As String) As Response
        Return Response.File(Media.Tone(2, 440, extension), Media.ContentType(extension))
    End Function

    ''' <summary>The video's title on every site.</summary>
    Public Function Title(ByVal id As String) As String
        Return "Clip " & id
    End Function

    ''' <summary>The access token of a link to the video's clip (the sites sign their links).</summary>
    Public Function Token(ByVal text As String) As String
        Using md5 As MD5 = MD5.Create()
            Return BitConverter.ToString(md5.ComputeHash(Encoding.UTF8.GetBytes(text))).Replace("-", "").Substring(0, 16).ToLowerInvariant()
        End Using
    End Function

    ''' <summary>The page head with the title and the og:image thumbnail.</summary>
    Public Function Head(ByVal title As String, ByVal thumbnail As String) As String
        Return String.Format("<html><head><title>{0}</title>" & vbLf & "<meta property=""og:image"" content=""{1}"" />" & vbLf & "</head>", HttpUtility.HtmlEncode(title), thumbnail)
    End Function
End Module

''' <summary>
''' YouTube: /watch?v=ID lists six formats (itag, url, sig, type) in the player's
''' url_encoded_fmt_stream_map (for an id beginning "age", only with has_verified=1);
''' /videoplayback serves a format's clip when its signature is right.
''' </summary>
Public Class YouTubeSite
    Inherits Site

    Private Shared ReadOnly formats As String(,) = {{"22", "mp4"}, {"43", "webm"}, {"18", "mp4"}, {"5", "flv"}, {"36", "3gp"}, {"17", "3gp"}}

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"youtube.com", "youtu.be", "ytimg.com", "googlevideo.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim id As String = request.Query("v")
        If request.Path.StartsWith("/vi/") Then Return Thumbnail(request.Path.Split("/"c)(2))
        If request.Path = "/videoplayback" Then
            id = request.Query("id")
            For i As Integer = 0 To formats.GetLength(0) - 1
                If formats(i, 0) = request.Query("itag") AndAlso request.Query("signature") = Token(id & "/" & formats(i, 0)) Then Return Clip(formats(i, 1))
            Next
            Return New Response With {.Status = 403}
        End If
        If request.Path <> "/watch" OrElse String.IsNullOrEmpty(id) Then Return Nothing
        Dim map As New List(Of String)
        ' Videos whose id begins with "age" list their formats only to a verified viewer.
        Dim listed As Integer = If(id.StartsWith("age") AndAlso request.Query("has_verified") <> "1", 0, formats.GetLength(0))
        For i As Integer = 0 To listed - 1
            Dim link As String = String.Format("http://r1.googlevideo.com/videoplayback?id={0}&itag={1}", id, formats(i, 0))
            map.Add(String.Format("itag={0}\u0026url={1}\u0026sig={2}\u0026type={3}", formats(i, 0), HttpUtility.UrlEncode(link), Token(id & "/" & formats(i, 0)), HttpUtility.UrlEncode(Media.ContentType(formats(i, 1)))))
        Next
        Return Response.Text(Head(Title(id) & " - YouTube", "http://i.ytimg.com/vi/" & id & "/hqdefault.jpg") &
            "<body><div id=""player""></div><script>var ytplayer = ytplayer || {};ytplayer.config = {""args"": {""video_id"": """ & id &
            """, ""url_encoded_fmt_stream_map"": """ & String.Join(",", map) & """}};</script></body></html>")
    End Function
End Class

''' <summary>
''' Dailymotion: /embed/video/ID holds "var info = {...};" with the qualities 240 to 720, each
''' linking its clip under /cdn/.
''' </summary>
Public Class DailymotionSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"dailymotion.com", "dmcdn.net"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim parts As String() = request.Path.Split("/"c)
        If request.Path.StartsWith("/cdn/") Then Return Clip("mp4")
        If request.Path.StartsWith("/thumbnail/") Then Return Thumbnail(parts(2))
        If Not request.Path.StartsWith("/embed/video/") OrElse parts(3) = "" Then Return Nothing
        Dim id As String = parts(3)
        Dim qualities As String = String.Join(",", {"240", "380", "480", "720"}.Select(Function(h) String.Format("""{0}"":[{{""type"":""video/mp4"",""url"":""http:\/\/www.dailymotion.com\/cdn\/H264-{0}\/video\/{1}.mp4""}}]", h, id)))
        Return Response.Text(Head(Title(id) & " - Dailymotion", "http://s1.dmcdn.net/thumbnail/" & id & ".jpg") &
            "<body><script>var info = {""id"":""" & id & """,""qualities"":{" & qualities & "}};</script></body></html>")
    End Function
End Class

''' <summary>
''' Metacafe: /watch/ID/slug/ holds the player's flashvars with the mediaURL of the clip and its
''' __gda__ access key; /videos/ID.mp4 serves the clip when the key is right.
''' </summary>
Public Class MetacafeSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"metacafe.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim parts As String() = request.Path.Split("/"c)
        If parts.Length < 3 Then Return Nothing
        Dim id As String = IO.Path.GetFileNameWithoutExtension(parts(2))
        If parts(1) = "videos" Then Return If(request.Query("__gda__") = Token(id), Clip("mp4"), New Response With {.Status = 403})
        If parts(1) = "thumbs" Then Return Thumbnail(id)
        If parts(1) <> "watch" OrElse id = "" Then Return Nothing
        Dim flashvars As String = "mediaData={""MP4"":{""mediaURL"":""http:\/\/cdn.metacafe.com\/videos\/" & id & ".mp4"",""access"":[{""key"":""__gda__"",""value"":""" & Token(id) & """}]}}&postRollContentURL="
        Return Response.Text(Head(Title(id) & " - Video", "http://www.metacafe.com/thumbs/" & id & ".jpg") &
            "<body><object><param id=""flashVars"" name=""flashvars"" value=""" & HttpUtility.UrlEncode(flashvars) & """ /></object></body></html>")
    End Function
End Class

''' <summary>
''' Veoh: /watch/ID names the video's item-id in a meta tag; /api/findByPermalink answers the
''' video list XML with the clip's fullPreviewHashHighPath.
''' </summary>
Public Class VeohSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"veoh.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim parts As String() = request.Path.Split("/"c)
        Dim id As String = If(parts.Length > 2, IO.Path.GetFileNameWithoutExtension(parts(2)), "")
        If parts(1) = "media" Then Return Clip("mp4")
        If parts(1) = "thumbs" Then Return Thumbnail(id)
        If request.Path = "/api/findByPermalink" Then
            Return Response.Text(String.Format("<?xml version=""1.0"" encoding=""UTF-8""?><rsp stat=""ok""><videoList><video permalinkId=""{0}"" title=""{1}"" fullPreviewHashHighPath=""http://content.veoh.com/media/{0}.mp4"" /></videoList></rsp>", HttpUtility.HtmlEncode(request.Query("permalink")), HttpUtility.HtmlEncode(Title(request.Query("permalink")))), "text/xml")
        End If
        If parts(1) <> "watch" OrElse id = "" Then Return Nothing
        Return Response.Text(Head(Title(id) & " on Veoh", "http://www.veoh.com/thumbs/" & id & ".jpg").Replace("</head>", "<meta name=""item-id"" content=""" & id & """ /></head>") & "<body></body></html>")
    End Function
End Class

''' <summary>
''' The page form that most video sites share: the title, og:image and a player set up with the
''' clip in "file". /ANY/PATH/ID gives the page of ID, /media/ID.mp4 its clip, /thumbs/ID.jpg its
''' thumbnail; an address with no path gives no page. Asked last, after the other sites of a host.
''' </summary>
Public Class CommonVideoSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return ("4tube.com avhere.com bangbros.com beeg.com bild.de blip.tv break.com bundesliga.de canalplus.fr clipfish.de cliphunter.com " &
                "cnn.com cntv.cn c-spanvideo.org c-span.org current.com daturaonline.com docs.google.com dotsub.com drtuber.com ehow.com empflix.com " &
                "extremetube.com gaytube.com jizzhut.com koostube.com lubetube.com mofosex.com moviesand.com porn.com porncor.com pornerbros.com " &
                "pornfish.com pornotube.com pornrabbit.com porntube.com redtube.com sextube.com shufuni.com spankwire.com sunporno.com timtube.com " &
                "tnaflix.com vid2c.com xburro.com xhamster.com xtube.com xvideohost.com xvideos.com xnxx.com xxxbunker.com xxxstash.com xxxtube.fr " &
                "youjizz.com youporn.com yourporntube.com yuvutu.com").Split(" "c)
        End Get
    End Property

    Public Overrides ReadOnly Property CatchAll As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim parts As String() = request.Path.Trim("/"c).Split("/"c)
        Dim id As String = IO.Path.GetFileNameWithoutExtension(parts.Last())
        If id = "" Then Return Nothing
        If parts(0) = "media" AndAlso parts.Length = 2 Then Return Clip("mp4")
        If parts(0) = "thumbs" AndAlso parts.Length = 2 Then Return Thumbnail(id)
        Dim site As String = "http://" & request.Url.Authority
        Return Response.Text(Head(Title(id), site & "/thumbs/" & id & ".jpg") & "<body><div id=""player""></div><script>jwplayer(""player"").setup({file: """ &
            site & "/media/" & id & ".mp4"", image: """ & site & "/thumbs/" & id & ".jpg""});</script></body></html>")
    End Function
End Class

''' <summary>
''' ifeng video: /video_info_new/A/BC/ID.xml describes the video ID (Name, SmallPosterUrl,
''' VideoPlayUrl); /media/ID.mp4 serves its clip.
''' </summary>
Public Class IfengSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"v.ifeng.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim parts As String() = request.Path.Split("/"c)
        Dim id As String = IO.Path.GetFileNameWithoutExtension(parts.Last())
        If parts(1) = "media" Then Return Clip("mp4")
        If parts(1) <> "video_info_new" OrElse parts.Length <> 5 OrElse parts(3) <> id.Substring(id.Length - 2) Then Return Nothing
        Return Response.Text(String.Format("<?xml version=""1.0"" encoding=""utf-8""?><PlayList><item Name=""{0}"" SmallPosterUrl="""" VideoPlayUrl=""http://v.ifeng.com/media/{1}.mp4"" /></PlayList>", Title(id), id), "text/xml")
    End Function
End Class
