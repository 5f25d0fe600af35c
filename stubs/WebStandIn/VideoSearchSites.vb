' Stand-in for the video search pages that VideoSearch.GetSearchResult reads: each site lists the
' catalogue's songs that match the keyword as its videos, a page at a time, in the site's own
' page form, with links to pages of the common form (CommonVideoSite) and their thumbnails.
Imports System.Web

''' <summary>A song as a video on a search site: its number, title, address part and thumbnail.</summary>
Public Class FoundVideo
    Public ReadOnly Song As Song
    Public ReadOnly Site As String

    Public Sub New(ByVal song As Song, ByVal site As String)
        Me.Song = song
        Me.Site = site
    End Sub

    Public ReadOnly Property Number As Integer
        Get
            Return 41000 + Song.Id
        End Get
    End Property

    Public ReadOnly Property Title As String
        Get
            Return HttpUtility.HtmlEncode(Song.FullTitle)
        End Get
    End Property

    ''' <summary>The title as an address part: "anna_vale_summer_rain".</summary>
    Public ReadOnly Property Slug As String
        Get
            Return String.Join("_", Catalogue.Words(Song.FullTitle))
        End Get
    End Property

    Public ReadOnly Property Views As Integer
        Get
            Return Song.Id * 1234
        End Get
    End Property

    Public ReadOnly Property Thumbnail As String
        Get
            Return Site & "/thumbs/" & Number & ".jpg"
        End Get
    End Property
End Class

''' <summary>
''' A video search site: Search reads the keyword and page of a search address (Nothing when the
''' address is no search); Page lays out the videos found on that page.
''' </summary>
Public MustInherit Class VideoSearchSite
    Inherits Site

    Protected MustOverride ReadOnly Property PerPage As Integer
    Protected MustOverride Function Search(ByVal request As Request, ByRef page As Integer) As String
    Protected MustOverride Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim pageNumber As Integer = 1
        Dim keyword As String = Search(request, pageNumber)
        If keyword Is Nothing Then Return Nothing
        Dim songs As Song() = Catalogue.Search(keyword.Replace("+", " "))
        Dim site As String = "http://" & request.Url.Authority
        Dim videos As FoundVideo() = songs.Skip((Math.Max(pageNumber, 1) - 1) * PerPage).Take(PerPage).Select(Function(s) New FoundVideo(s, site)).ToArray()
        Dim html As String = Page(videos, songs.Length, Math.Max(1, (songs.Length + PerPage - 1) \ PerPage))
        Return Response.Text(If(html.StartsWith("<?xml"), html, "<html><body>" & vbLf & html & vbLf & "</body></html>"), If(html.StartsWith("<?xml"), "text/xml", "text/html; charset=utf-8"))
    End Function

    ''' <summary>The page links 1 to pages, each laid out by the format ({0} the number).</summary>
    Protected Shared Function Links(ByVal pages As Integer, ByVal format As String, Optional ByVal separator As String = vbLf) As String
        Return String.Join(separator, Enumerable.Range(1, pages).Select(Function(n) String.Format(format, n)))
    End Function

    ''' <summary>Each video laid out by the function, one a line.</summary>
    Protected Shared Function Listed(ByVal videos As FoundVideo(), ByVal layout As Func(Of FoundVideo, String)) As String
        Return String.Join(vbLf, videos.Select(layout))
    End Function
End Class

''' <summary>api.redtube.com/?data=redtube.Videos.searchVideos&amp;output=xml&amp;search=KEY&amp;page=N: the API's XML.</summary>
Public Class RedTubeSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"api.redtube.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 20
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        If request.Query("data") <> "redtube.Videos.searchVideos" Then Return Nothing
        page = CInt(Val(request.Query("page")))
        Return If(request.Query("search"), "")
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?><root><count>" & total & "</count><videos>" & vbLf & Listed(videos, Function(v) String.Format(
            "<video video_id=""{0}"" url=""http://www.redtube.com/{0}"" thumb=""http://www.redtube.com/thumbs/{0}.jpg"" publish_date=""2013-03-{1:00} 10:00:00"" duration=""{2}"" rating=""4.00"" ratings=""{1}"" views=""{3}""><title>{4}</title></video>",
            v.Number, v.Song.Id, v.Song.Length, v.Views, v.Title)) & vbLf & "</videos></root>"
    End Function
End Class

''' <summary>www.sextube.com/find/KEY/0/0&amp;p=N&amp;s=mr&amp;t=a/.</summary>
Public Class SexTubeSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"sextube.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 40
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        Dim parts As String() = request.Path.Split("/"c)
        If parts.Length < 5 OrElse parts(1) <> "find" Then Return Nothing
        page = CInt(Val(HttpUtility.ParseQueryString(parts(4).Substring(parts(4).IndexOf("&"c) + 1))("p")))
        Return parts(2)
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return "<h1>Found " & total & " Results</h1>" & vbLf & Listed(videos, Function(v) String.Format(
            "<a href=""http://www.sextube.com/media/{0}/{1}/""><img src=""{2}"" alt=""{3}"" /><table><tr><td>{4}</td><td>{5} views</td><td>added today</td><td>80%</td></tr></table></a>",
            v.Number, v.Slug, v.Thumbnail, v.Title, v.Song.Length, v.Views))
    End Function
End Class

''' <summary>www.youporn.com/search/relevance/?query=KEY&amp;page=N.</summary>
Public Class YouPornSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"youporn.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 32
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        If request.Path <> "/search/relevance/" Then Return Nothing
        page = CInt(Val(request.Query("page")))
        Return If(request.Query("query"), "")
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return "<ul>" & vbLf & Listed(videos, Function(v) String.Format(
            "<li class=""videoBox""><a href=""/watch/{0}/{1}/""><img src=""{2}"" /></a><a class=""videoTitle"" href=""/watch/{0}/{1}/"">{3}</a><span>{4}</span>" &
            "<div class=""views"">{5} views</div><h2 class=""ratingMainPages"">80%</h2></li>", v.Number, v.Slug, v.Thumbnail, v.Title, v.Song.Length, v.Views)) &
            vbLf & "</ul>" & vbLf & "<nav id=""pagination""><ul>" & Links(pages, "<li>{0}</li>", "") & "</ul></nav>"
    End Function
End Class

''' <summary>www.pornhub.com/video/search?search=KEY&amp;page=N.</summary>
Public Class PornHubSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"pornhub.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 28
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        If request.Path <> "/video/search" Then Return Nothing
        page = CInt(Val(request.Query("page")))
        Return If(request.Query("search"), "")
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return "<ul>" & vbLf & Listed(videos, Function(v) String.Format(
            "<li class=""videoblock""><span id=""vb{0}""></span><a href=""http://www.pornhub.com/view_video.php?viewkey={0}"" title=""{1}"" class=""img""><img src=""{2}"" /></a>" &
            "<var class=""duration"">{3}</var><span class=""views"">{4} views</span><var class=""added"">today</var></li>", v.Number, v.Title, v.Thumbnail, v.Song.Length, v.Views)) &
            vbLf & "</ul>" & vbLf & "<ul class=""pagination2"">" & Links(pages, "<li><a href=""?page={0}"">{0}</a></li>", "") & "</ul>"
    End Function
End Class

''' <summary>www.pornerbros.com/search/KEY/pageN/.</summary>
Public Class PornerbrosSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"pornerbros.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 36
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        Dim parts As String() = request.Path.Split("/"c)
        If parts.Length < 4 OrElse parts(1) <> "search" OrElse Not parts(3).StartsWith("page") Then Return Nothing
        page = CInt(Val(parts(3).Substring(4)))
        Return parts(2)
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return Listed(videos, Function(v) String.Format(
            "<div class=""contents_gallery_item"" gid=""{0}""><a href=""/{0}/{1}.html""><img src=""{2}"" alt=""{3}"" /></a><span>{4}</span>" & vbLf &
            "<span class=""contents_gallery_views"">{5} views</span>" & vbLf & "<span class=""contents_gallery_added"">today</span></div>", v.Number, v.Slug, v.Thumbnail, v.Title, v.Song.Length, v.Views)) &
            vbLf & "<div class=""contents_paging"">" & Links(pages, "<a href=""page{0}/"">{0}</a>", " ") & "</div>"
    End Function
End Class

''' <summary>www.spankwire.com/search/Straight/keyword/KEY?Sort=Relevance&amp;Page=N.</summary>
Public Class SpankWireSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"spankwire.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 24
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        If Not request.Path.StartsWith("/search/Straight/keyword/") Then Return Nothing
        page = CInt(Val(request.Query("Page")))
        Return request.Path.Substring(25)
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return Listed(videos, Function(v) String.Format(
            "<!-- videothumb --><img src=""{2}"" /><h3><a href=""/{1}/video{0}/"">{3}</a></h3><span>{4}</span><span class=""views float-left"">{5} views</span><span>80%</span><!-- end -->",
            v.Number, v.Slug, v.Thumbnail, v.Title, v.Song.Length, v.Views)) & vbLf & "<ul class=""pager"">" & vbLf & Links(pages, "<li><a href=""?Sort=Relevance&amp;Page={0}"">{0}</a></li>") & vbLf & "</ul>"
    End Function
End Class

''' <summary>www.extremetube.com/videos?search=KEY&amp;o=mr&amp;page=N.</summary>
Public Class ExtremeTubeSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"extremetube.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 28
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        If request.Path <> "/videos" OrElse request.Query("search") Is Nothing Then Return Nothing
        page = CInt(Val(request.Query("page")))
        Return request.Query("search")
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return "<ul>" & vbLf & Listed(videos, Function(v) String.Format(
            "<li id=""obj{0}""><a title=""{3}""><img src=""{2}"" /></a><h2><a href=""http://www.extremetube.com/video/{1}-{0}"">{3}</a></h2><span>{4}</span>" &
            "<div class=""views-block"">{5} views</div><div class=""percentage"">80%</div></li>", v.Number, v.Slug, v.Thumbnail, v.Title, v.Song.Length, v.Views)) &
            vbLf & "</ul>" & vbLf & "<ul class=""pagination"">" & vbLf & Links(pages, "<li id=""p{0}""><a href=""?page={0}"">{0}</a></li>") & vbLf & "</ul>"
    End Function
End Class

''' <summary>www.gaytube.com/index.php?view=search&amp;term=KEY&amp;p=N.</summary>
Public Class GayTubeSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"gaytube.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 28
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        If request.Path <> "/index.php" OrElse request.Query("view") <> "search" Then Return Nothing
        page = CInt(Val(request.Query("p")))
        Return If(request.Query("term"), "")
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return Listed(videos, Function(v) String.Format(
            "<table cellspacing='2' cellpadding='0'><tr><td id=""T{0}""><a href=""http://www.gaytube.com/media/{0}/{1}/""><img src='{2}' /></a><h2>{3}</h2>" & vbLf &
            "<span>{4}</span> Views: {5}" & vbLf & "Added: today</td></tr></table>", v.Number, v.Slug, v.Thumbnail, v.Title, v.Song.Length, v.Views)) &
            vbLf & "<div id='pageLinks'>" & Links(pages, "<a href='?p={0}'>{0}</a>", " ") & "</div>"
    End Function
End Class

''' <summary>www.drtuber.com/search/videos/KEY/N.</summary>
Public Class DrTuberSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"drtuber.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 20
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        Dim parts As String() = request.Path.Split("/"c)
        If parts.Length < 5 OrElse parts(1) <> "search" OrElse parts(2) <> "videos" Then Return Nothing
        page = CInt(Val(parts(4)))
        Return parts(3)
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return "<ul>" & vbLf & Listed(videos, Function(v) String.Format(
            "<li><a class=""vid_link"" href=""/video/{0}/{1}"" title=""{3}""><img src=""{2}"" /></a><span>{4}</span>" & vbLf &
            "views: {5}" & vbLf & "<span class=""vi_left"">today</span></li>", v.Number, v.Slug, v.Thumbnail, v.Title, v.Song.Length, v.Views)) &
            vbLf & "</ul>" & vbLf & "<div class=""pages""><ul>" & Links(pages, "<li>{0}</li>", "") & "</ul></div>"
    End Function
End Class

''' <summary>video.xnxx.com/?k=KEY&amp;p=N and www.xvideos.com/?k=KEY&amp;p=N.</summary>
Public Class XnxxSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"xnxx.com", "xvideos.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 36
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        If request.Path <> "/" OrElse request.Query("k") Is Nothing Then Return Nothing
        page = CInt(Val(request.Query("p")))
        Return request.Query("k")
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Dim xnxx As Boolean = videos.Length > 0 AndAlso videos(0).Site.Contains("xnxx")
        Return Listed(videos, Function(v) String.Format(If(xnxx, "<li><div align=""center"">{0}</div></li>", "<td width=""183"">{0}</td>"), String.Format(
            "<a href=""{1}/video{0}/{2}""><img src=""{3}"" /></a><span>{4}</span> ({5} sec) Rated 80%", v.Number, v.Site, v.Slug, v.Thumbnail, v.Title, v.Song.Seconds))) &
            vbLf & "<div id=""pag"">" & Links(pages, "<a href=""?p={0}"">{0}</a>", " ") & "</div>"
    End Function
End Class

''' <summary>www.porntube.com/search?q=KEY&amp;p=N.</summary>
Public Class PornTubeSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"porntube.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 38
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        If request.Path <> "/search" Then Return Nothing
        page = CInt(Val(request.Query("p")))
        Return If(request.Query("q"), "")
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return "<ul class=""pictures"" id=""pictures"">" & vbLf & Listed(videos, Function(v) String.Format(
            "<li><a href=""/videos/{1}_{0}""><img src=""{2}"" alt=""{3}"" /></a><span>{4}</span>" & vbLf & "<span class=""right-side"">{5} views</span></li>",
            v.Number, v.Slug, v.Thumbnail.Replace(".jpg", ".jpeg"), v.Title, v.Song.Length, v.Views)) & vbLf & "</ul>" & vbLf & "<div class=""pages small-ind"">" & Links(pages, "<a href=""?p={0}"">{0}</a>", " ") & "</div>"
    End Function
End Class

''' <summary>www.mofosex.com/search/KEY-N.html.</summary>
Public Class MofosexSearchSite
    Inherits VideoSearchSite

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"mofosex.com"}
        End Get
    End Property

    Protected Overrides ReadOnly Property PerPage As Integer
        Get
            Return 26
        End Get
    End Property

    Protected Overrides Function Search(ByVal request As Request, ByRef page As Integer) As String
        Dim parts As String() = request.Path.Split("/"c)
        If parts.Length <> 3 OrElse parts(1) <> "search" OrElse Not parts(2).EndsWith(".html") OrElse Not parts(2).Contains("-") Then Return Nothing
        Dim name As String = parts(2).Substring(0, parts(2).Length - 5)
        page = CInt(Val(name.Substring(name.LastIndexOf("-"c) + 1)))
        Return name.Substring(0, name.LastIndexOf("-"c))
    End Function

    Protected Overrides Function Page(ByVal videos As FoundVideo(), ByVal total As Integer, ByVal pages As Integer) As String
        Return "<ul>" & vbLf & Listed(videos, Function(v) String.Format(
            "<li id=""videoBlock{0}""><a href=""/videos/{0}/{1}.html""><img src=""{2}"" alt=""{3}"" /></a><span>{4}</span>" & vbLf & "<div class=""views"">{5} views</div></li>",
            v.Number, v.Slug, v.Thumbnail, v.Title, v.Song.Length, v.Views)) & vbLf & "</ul>" & vbLf & "<ul class=""pagination-list"">" & Links(pages, "<li>{0}</li>", "") & "</ul>"
    End Function
End Class
