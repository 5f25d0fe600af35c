' Stand-in for the radio directory that the program's Radio class reads (www.windowsmedia.com):
' its search page (the genre, language and country lists), the stations of a genre twenty a page,
' search results by genre, language, country and keywords, and playStation (a station's stream
' address), over a small station catalogue; and the stations' streams (radio.example), each an MP3
' tone of its own pitch.
Imports System.Text.RegularExpressions
Imports System.Web

Public Class RadioStation
    Public Property Id As Integer
    Public Property Name As String
    Public Property Genre As Integer
    Public Property Language As Integer
    Public Property Country As Integer
    Public Property City As String

    Public ReadOnly Property Description As String
        Get
            Return String.Format("{0} from {1}, {2}", RadioCatalogue.Genres(Genre - 1), City, RadioCatalogue.Countries(Country - 1))
        End Get
    End Property

    Public ReadOnly Property Stream As String
        Get
            Return String.Format("http://streams.radio.example/{0}.mp3", Id)
        End Get
    End Property
End Class

''' <summary>
''' The directory's stations: one FM and one AM station of each genre in each city. Genre,
''' language and country are 1-based indexes into their lists, as the directory's option values.
''' </summary>
Public Module RadioCatalogue
    Public ReadOnly Genres As String() = {"Rock", "Jazz", "Pop", "Classical", "News & Talk"}
    Public ReadOnly Languages As String() = {"English", "Spanish", "French"}
    Public ReadOnly Countries As String() = {"Ireland", "United States", "Spain", "France"}
    ' City, country, language.
    Private ReadOnly Cities As Object()() = {
        New Object() {"Dublin", 1, 1}, New Object() {"Cork", 1, 1}, New Object() {"Austin", 2, 1}, New Object() {"Boston", 2, 1},
        New Object() {"Denver", 2, 1}, New Object() {"Memphis", 2, 1}, New Object() {"Madrid", 3, 2}, New Object() {"Sevilla", 3, 2},
        New Object() {"Valencia", 3, 2}, New Object() {"Paris", 4, 3}, New Object() {"Lyon", 4, 3}, New Object() {"Toulouse", 4, 3}}

    Public ReadOnly Stations As RadioStation() = Build()

    Private Function Build() As RadioStation()
        Dim list As New List(Of RadioStation)
        For g As Integer = 1 To Genres.Length
            For Each c As Object() In Cities
                For Each band As String In {"FM", "AM"}
                    list.Add(New RadioStation With {.Id = 1001 + list.Count, .Name = String.Format("{0} {1} {2}", c(0), Genres(g - 1), band),
                                                    .Genre = g, .City = CStr(c(0)), .Country = CInt(c(1)), .Language = CInt(c(2))})
                Next
            Next
        Next
        Return list.ToArray()
    End Function

    ''' <summary>The stations that meet every criterion given (0 or none: any; keywords: every word in the name or description).</summary>
    Public Function Search(ByVal genre As Integer, ByVal language As Integer, ByVal country As Integer, ByVal keywords As String) As RadioStation()
        Dim wanted As String() = Catalogue.Words(If(keywords, ""))
        Return Stations.Where(Function(s) (genre = 0 OrElse s.Genre = genre) AndAlso (language = 0 OrElse s.Language = language) AndAlso
                                  (country = 0 OrElse s.Country = country) AndAlso
                                  wanted.All(Function(w) Catalogue.Words(s.Name & " " & s.Description).Contains(w))).ToArray()
    End Function
End Module

Public Class RadioDirectorySite
    Inherits Site

    Private Const GenrePageSize As Integer = 20

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"windowsmedia.com", "radio.example"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim q As Specialized.NameValueCollection = request.Query
        Select Case request.Path.ToLowerInvariant()
            Case "/radioui/search.aspx"
                Return Response.Text("<html><head><title>Radio</title></head><body><form id=""search"">" & vbLf &
                    "<input name=""keywords"" id=""keywords"" type=""text"" maxlength=""64"" />" & vbLf &
                    OptionList("language", "All Languages", RadioCatalogue.Languages) & OptionList("genre", "All Genres", RadioCatalogue.Genres) &
                    OptionList("country", "All Countries", RadioCatalogue.Countries) & "</form></body></html>")
            Case "/radioui/getstationsforgenre.aspx"
                ' offset is the page's index.
                Dim found As RadioStation() = RadioCatalogue.Search(Number(q("g")), 0, 0, Nothing)
                Dim page As New StringBuilder(String.Format("<html><body>" & vbLf & "<div class=""TotalResults"">" & vbLf & "<span id=""GenreStationsTotal"" class=""value"">{0}</span>" & vbLf & "</div>" & vbLf, found.Length))
                For Each s As RadioStation In found.Skip(Number(q("offset")) * GenrePageSize).Take(GenrePageSize)
                    page.AppendFormat("<div class=""fs1 cat{0}"" id=""MoreStation{1}"">" & vbLf &
                        "<a href=""#{1}"" stationid=""{1}"" title=""Listen Now!"" class=""more""><img src=""{2}"" alt="""" /> <span id=""MoreStationName"">{3}</span></a>" & vbLf &
                        "</div>" & vbLf, s.Genre, s.Id, Logo(s), HttpUtility.HtmlEncode(s.Name))
                Next
                Return Response.Text(page.Append("</body></html>").ToString())
            Case "/radioui/getsearchresults.aspx"
                Dim found As RadioStation() = RadioCatalogue.Search(Number(q("genre")), Number(q("language")), Number(q("country")), q("keywords"))
                Dim first As Integer = Math.Max(1, Number(q("rangeStart")))
                Dim page As New StringBuilder(String.Format("<html><body>" & vbLf & "<div class=""TotalResults""><span id=""SearchResultsTotal"" class=""value"">{0}</span></div>" & vbLf, found.Length))
                For Each s As RadioStation In found.Skip(first - 1).Take(Math.Max(0, Number(q("rangeEnd")) - first + 1))
                    page.AppendFormat("<div class=""SearchResult"" stationid=""{0}"">" & vbLf &
                        "<a href=""#{0}"" title=""Click to listen""><img src='{1}' alt="""" class=""station"" /></a>" & vbLf &
                        "<table><tr>" & vbLf & "<td class=""nameCell""><a href=""#{0}"">{2}</a></td>" & vbLf &
                        "<td class=""descriptionCell"">{3}</td>" & vbLf & "<td class=""genreCell"">{4}</td>" & vbLf &
                        "<td class=""countryCell"">{5}</td>" & vbLf & "</tr></table>" & vbLf & "</div>" & vbLf,
                        s.Id, Logo(s), HttpUtility.HtmlEncode(s.Name), HttpUtility.HtmlEncode(s.Description),
                        HttpUtility.HtmlEncode(RadioCatalogue.Genres(s.Genre - 1)), HttpUtility.HtmlEncode(RadioCatalogue.Countries(s.Country - 1)))
                Next
                Return Response.Text(page.Append("</body></html>").ToString())
            Case "/radiotunerapi/service.asmx/playstation"
                Dim s As RadioStation = RadioCatalogue.Stations.FirstOrDefault(Function(x) x.Id = Number(q("stationID")))
                If s Is Nothing Then Return Response.Text("<ASX version=""3.0""></ASX>", "video/x-ms-asf")
                Return Response.Text(String.Format("<ASX version=""3.0"">" & vbLf & "<ENTRY>" & vbLf & "<ABSTRACT>{0}</ABSTRACT>" & vbLf &
                    "<TITLE>{1}</TITLE>" & vbLf & "<AUTHOR>{1}</AUTHOR>" & vbLf & "<REF HREF=""{2}""/>" & vbLf & "</ENTRY>" & vbLf & "</ASX>",
                    HttpUtility.HtmlEncode(s.Description), HttpUtility.HtmlEncode(s.Name), s.Stream), "video/x-ms-asf")
        End Select
        ' A station's stream: a minute of its own tone.
        Dim m As Match = Regex.Match(request.Path, "^/(\d+)\.mp3$")
        If request.Host.EndsWith("radio.example") AndAlso m.Success AndAlso RadioCatalogue.Stations.Any(Function(s) s.Id = CInt(m.Groups(1).Value)) Then
            Return Response.File(Media.Tone(60, 200 + (CInt(m.Groups(1).Value) - 1000) * 5, "mp3", 64), Media.ContentType("mp3"))
        End If
        Return Nothing
    End Function

    ''' <summary>A select of the search form, one option a line, the first (value 0) for all.</summary>
    Private Shared Function OptionList(ByVal name As String, ByVal all As String, ByVal names As String()) As String
        Dim list As New StringBuilder(String.Format("<select name=""{0}"" id=""{0}"" queryName=""{0}"">" & vbLf & "<option value=""0"">{1}</option>" & vbLf, name, all))
        For i As Integer = 0 To names.Length - 1
            list.AppendFormat("<option value=""{0}"">{1}</option>" & vbLf, i + 1, HttpUtility.HtmlEncode(names(i)))
        Next
        Return list.Append("</select>" & vbLf).ToString()
    End Function

    Private Shared Function Logo(ByVal s As RadioStation) As String
        Return String.Format("http://i.windowsmedia.com/radio/images/logo/{0}.gif", s.Id)
    End Function

    Private Shared Function Number(ByVal text As String) As Integer
        Dim n As Integer
        Integer.TryParse(text, n)
        Return n
    End Function
End Class
