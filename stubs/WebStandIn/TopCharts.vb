' Stand-in for the iTunes top charts feeds that the program's top-10 lists read: the songs of the
' catalogue and their albums, in catalogue order, as Atom feeds.
Imports System.Text.RegularExpressions
Imports System.Web

''' <summary>
''' ax.itunes.apple.com: .../ws/RSS/topsongs/limit=N/xml and .../ws/RSS/topalbums/limit=N/xml, an
''' Atom feed of the first N songs (or albums), each entry with its title ("Name - Artist"), its
''' im:name and its im:artist.
''' </summary>
Public Class TopChartsSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"ax.itunes.apple.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim m As Match = Regex.Match(request.Path, "/ws/RSS/(topsongs|topalbums)/limit=(\d+)/xml$")
        If Not m.Success Then Return Nothing
        ' A song's entry is the song, an album's the album (once, in the order of its first song).
        Dim entries As IEnumerable(Of Tuple(Of String, String)) =
            If(m.Groups(1).Value = "topsongs",
               Catalogue.Songs.Select(Function(s) Tuple.Create(s.Title, s.Artist)),
               Catalogue.Songs.GroupBy(Function(s) s.Album).Select(Function(g) Tuple.Create(g.Key, g.First().Artist)))
        Dim feed As New StringBuilder("<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf &
            "<feed xmlns:im=""http://itunes.apple.com/rss"" xmlns=""http://www.w3.org/2005/Atom"" xml:lang=""en"">" & vbLf &
            "<id>" & HttpUtility.HtmlEncode(request.Url.ToString()) & "</id><title>iTunes Store: " & m.Groups(1).Value & "</title>" & vbLf)
        For Each entry As Tuple(Of String, String) In entries.Take(CInt(m.Groups(2).Value))
            feed.AppendFormat("<entry><title>{0} - {1}</title><im:name>{0}</im:name><im:artist>{1}</im:artist></entry>" & vbLf,
                              HttpUtility.HtmlEncode(entry.Item1), HttpUtility.HtmlEncode(entry.Item2))
        Next
        Return Response.Text(feed.Append("</feed>").ToString(), "application/atom+xml; charset=utf-8")
    End Function
End Class
