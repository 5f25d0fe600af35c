' Stand-in for the MP3 search sites that GarvoVia.ZenvitorMP3 reads: mp3skull and goear. Each
' lists the catalogue songs flagged for it whose title holds every word of the keyword, and
' serves their MP3 files at /songs/ID.mp3.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Web

Public Module MusicFiles
    ''' <summary>The catalogue song's MP3 file for a path /songs/ID.mp3; Nothing for any other path.</summary>
    Public Function SongFile(ByVal path As String) As Response
        Dim m As Match = Regex.Match(path, "^/songs/(\d+)\.mp3$")
        Dim song As Song = If(m.Success, Catalogue.Find(CInt(m.Groups(1).Value)), Nothing)
        If song Is Nothing Then Return Nothing
        Return Response.File(song.Mp3, Media.ContentType("mp3"))
    End Function
End Module

''' <summary>
''' mp3skull: a POST to /mp3/KEY.html (the keyword's words joined by "_") lists the matching songs,
''' each a song_html block (bitrate, m:ss and size in MB, the title, its Download link) followed
''' by the song's player.
''' </summary>
Public Class Mp3SkullSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"mp3skull.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim m As Match = Regex.Match(request.Path, "^/mp3/(.+)\.html$")
        If Not m.Success OrElse request.Method <> "POST" Then Return SongFile(request.Path)
        Dim page As New StringBuilder("<html><head><title>MP3 search</title></head><body><div id=""content"">" & vbLf)
        Dim n As Integer = 0
        For Each song As Song In Catalogue.Search(m.Groups(1).Value, "mp3skull")
            n += 1
            page.AppendFormat(CultureInfo.InvariantCulture,
                "<div id=""song_html"" class=""show{0}"">" & vbLf & "<div class=""left"">{1} kbps<br />{2}<br />{3:0.00} mb</div>" & vbLf &
                "<div id=""right_song""><div style=""font-size:15px;""><b>{4} mp3</b></div>" & vbLf &
                "<div style=""float:left;""><a href=""http://mp3skull.com/songs/{5}.mp3"" rel=""nofollow"" target=""_blank"">Download</a></div></div></div>" & vbLf &
                "<div id=""player{0}"" class=""player""></div>" & vbLf,
                n, song.Bitrate, song.Length, song.Mp3.Length / 1048576, HttpUtility.HtmlEncode(song.FullTitle), song.Id)
        Next
        If n = 0 Then page.Append("<p>No results.</p>")
        Return Response.Text(page.Append("</div></body></html>").ToString())
    End Function
End Class

''' <summary>
''' goear: /search/KEY/PAGE lists the matching songs three to a page, as "&lt;li &gt;" and
''' "&lt;li class="even"&gt;" items (title "Escuchar ...", the listen link with the song's id, m:ss),
''' with the page numbers in &lt;ol id="pagination"&gt;; /tracker758.php?f=ID gives the song's MP3
''' address as path="...".
''' </summary>
Public Class GoearSite
    Inherits Site

    Private Const PageSize As Integer = 3

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"goear.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        If request.Path = "/tracker758.php" Then
            Dim id As Integer
            Integer.TryParse(request.Query("f"), NumberStyles.HexNumber, CultureInfo.InvariantCulture, id)
            Dim song As Song = Catalogue.Find(id)
            If song Is Nothing OrElse Not song.Sites.Contains("goear") Then Return Response.Text("<songs></songs>", "text/xml")
            Return Response.Text(String.Format("<songs><song path=""http://www.goear.com/songs/{0}.mp3"" bild="""" artist=""{1}"" title=""{2}"" /></songs>",
                song.Id, HttpUtility.HtmlAttributeEncode(song.Artist), HttpUtility.HtmlAttributeEncode(song.Title)), "text/xml")
        End If
        Dim m As Match = Regex.Match(request.Path, "^/search/([^/]+)/(\d+)$")
        If Not m.Success Then Return SongFile(request.Path)
        Dim found As Song() = Catalogue.Search(m.Groups(1).Value, "goear")
        Dim current As Integer = CInt(m.Groups(2).Value)
        Dim page As New StringBuilder("<html><head><title>goear</title></head><body><ul id=""results"">" & vbLf)
        Dim n As Integer = 0
        For Each song As Song In found.Skip((current - 1) * PageSize).Take(PageSize)
            page.AppendFormat("{0}<a class=""play"" title=""Escuchar {1}"" href='http://www.goear.com/listen.php?v={2:x7}'>{1}</a> <span class=""length"">{3}</span></li>" & vbLf,
                If(n Mod 2 = 0, "<li >", "<li class=""even"">"), HttpUtility.HtmlEncode(song.FullTitle), song.Id, song.Length)
            n += 1
        Next
        page.Append("</ul>" & vbLf)
        If found.Length > 0 Then
            page.Append("<ol id=""pagination"">")
            For p As Integer = 1 To CInt(Math.Ceiling(found.Length / PageSize))
                page.Append(If(p = current, String.Format("<li class=""current"">{0}</li>", p), String.Format("<li><a href=""/search/{0}/{1}"">{1}</a></li>", m.Groups(1).Value, p)))
            Next
            page.Append("</ol>")
        End If
        Return Response.Text(page.Append("</body></html>").ToString())
    End Function
End Class
