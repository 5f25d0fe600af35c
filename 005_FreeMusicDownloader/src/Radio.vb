''' <summary>
''' Browses an online radio directory: it fetches HTML pages over HTTP, caches them by URL, and uses
''' regular expressions to pull out genres, station lists and search results as RadioEntry objects.
''' Each RadioEntry is registered in a shared table keyed by station ID. The user-facing HTML is
''' built by filling fragments that InitTemplate loads, and results reach the caller through shared
''' events. Favorites and custom radios read from local XML files feed the same registry, and
''' Favorites.Add and Listen.GetStreamUrl look stations up there, so a station must be registered
''' before either can use it. All state is shared: the culture, the URL cache, the registry and the
''' current Station that getPagesNav reads. InitTemplate and customRadio.Init should run before
''' InitGenreAndSearch, and a listing must be loaded before getPagesNav.
''' </summary>
Public Class Radio

#Region "radio params"

    ''' <summary>
    ''' Culture goes into the search-page and genre-listing URLs and is stored on each Station;
    ''' getStationFromGenre drops its cached Station when this value differs from the one it was
    ''' built with.
    ''' </summary>
    Public Shared Property Culture As String = "en-us"
    ''' <summary>
    ''' Maps a request URL to the response text received for it. GetHtmlFromCache fills it, and an
    ''' entry that came back empty or with an error prefix is fetched again on the next request
    ''' instead of being reused.
    ''' </summary>
    Private Shared Property CacheUrlHtmlHashtable As New Hashtable
    ''' <summary>
    ''' Registry of every RadioEntry seen so far, keyed by StationID. It stays Nothing until
    ''' AddRadioEntry first runs, so readers must check for Nothing, as GetRadioByStationID does.
    ''' </summary>
    Public Shared AllRadioEntrys As Hashtable = Nothing

#End Region

#Region "class custom radio"

    ''' <summary>
    ''' Holds radios defined in a local XML file and offers them to the genre list as one extra
    ''' genre.
    ''' </summary>
    Public Class customRadio
        ''' <summary>
        ''' custom radio
        ''' </summary>
        ''' <remarks></remarks>

        Public Shared generName As String = "# Others #"
        ''' <summary>
        ''' generName and generID both identify the custom genre: InitGenreAndSearch writes them
        ''' into the genre list, and getStationFromGenre accepts either one to pick the local list
        ''' instead of making a remote request.
        ''' </summary>
        Public Shared generID As String = "-9999"

        Public Class radioInfo
            Public Property name As String = ""
            Public Property streamURL As String = ""
            Public Property imageURL As String = ""
        End Class
        ''' <summary>
        ''' Stays Nothing until Init reads at least one item; callers treat Nothing and an empty
        ''' array alike as having no custom radios.
        ''' </summary>
        Public Shared radios() As radioInfo = Nothing

        ''' <summary>
        ''' Reads the items under the radios element of radioCustom.xml in the images\radio folder
        ''' beside the executable. A missing file leaves radios unchanged and throws nothing. Each
        ''' item needs a radioName attribute, an imageName attribute and a streamURL child element.
        ''' </summary>
        Public Shared Sub Init()
            Dim appPath As String = Application.StartupPath & "\images\radio"
            Dim filePath As String = appPath & "\radioCustom.xml"

            Dim xml As Xml.XmlDocument
            Dim node_list As Xml.XmlNodeList
            Dim i As Integer


            If IO.File.Exists(filePath) Then

                ''init cache data
                xml = New Xml.XmlDocument()
                ' With no resolver set, Load does not fetch external resources such as a DTD that
                ' the file refers to.
                xml.XmlResolver = Nothing
                xml.Load(filePath)
                node_list = xml.SelectNodes("/Zenvitor/radios/item")
                i = 0

                For Each node As Xml.XmlNode In node_list
                    Try
                        ''add
                        ReDim Preserve radios(i)
                        radios(i) = New radioInfo()
                        radios(i).name = node.Attributes("radioName").Value

                        Dim imageName As String = node.Attributes("imageName").Value  ''online imageurl or local file path
                        ' An empty imageName leaves imageURL as "".
                        If imageName <> "" Then
                            Try
                                ' The Uri constructor accepts only absolute URIs. A relative name
                                ' such as "logo.png" throws, and the Catch then looks for that
                                ' name as a file in the images\radio folder.
                                Dim testuri As New Uri(imageName)
                                radios(i).imageURL = imageName
                            Catch ex As Exception
                                Dim imagePath As String = appPath & "\" & imageName
                                If IO.File.Exists(imagePath) Then
                                    ' If that file does not exist either, imageURL stays "" and
                                    ' the radio is still added.
                                    radios(i).imageURL = Tools.GetURLFromFilePath(imagePath)
                                End If
                            End Try
                        End If

                        ' node.Item returns Nothing when there is no streamURL child, so reading
                        ' InnerText throws and the Catch below drops the item.
                        radios(i).streamURL = node.Item("streamURL").InnerText
                        ' i advances only after every field is read, so it counts complete
                        ' entries.
                        i = i + 1
                    Catch ex As Exception
                        ' The failed item's slot is the last one, index i, so shrinking the array
                        ' to upper bound i - 1 discards it. With i = 0 this leaves an empty array,
                        ' which later checks treat as having no custom radios.
                        If radios IsNot Nothing AndAlso radios.Length > i Then ReDim Preserve radios(i - 1)
                    End Try
                Next
            End If

        End Sub

    End Class

#End Region

#Region "radio template"
    ''' <summary>
    ''' Holds HTML fragments that InitTemplate extracts from a template document. Until it runs, the
    ''' properties with empty defaults add nothing to the generated markup.
    ''' </summary>
    Public Class Template

        ''' <summary>
        ''' InitGenreAndSearch fills tContent once per genre, replacing {genreName} and {genreID}.
        ''' </summary>
        Public Class Genres
            ''<ul class="results">
            Public Shared Property tBegin As String = ""

            ''<li><a href="#25">Adult Beats</a></li>
            Public Shared Property tContent As String = ""

            Public Shared Property tEnd As String = "</ul>"

        End Class

        Public Class Results
            ''<ul class="results">
            Public Shared Property tBegin As String = ""

            ''<li class="dark radio">
            ''<div class="sample">
            ''    <div class="play">
            '' <a class="sample" href="#48120"></a>
            ''    </div>
            ''</div>           
            ''<a href="#48120" title="Click to listen - Wasm"><img alt="Wasm" class="station" src="..."/></a>
            ''<a href="#48120" class="info"><strong>Wasm</strong></a>
            ''<span class="info">Adult Beats</span>
            ''</li>
            Public Shared Property tContent As String = ""

            Public Shared Property tEnd As String = "</ul>"

        End Class


        ''' <summary>
        ''' tBegin may carry {from}, {genre}, {culture}, {language}, {keywords} and {country}, and
        ''' each page item carries {page}; getPagesNav substitutes all of them.
        ''' </summary>
        Public Class Pages
            ''<ul class="pages">
            Public Shared Property tBegin As String = ""

            ''<li class="current">1</li> OR <li><a href="#2">2</a></li>
            Public Shared Property tContent_CurrentPage As String = ""

            Public Shared Property tContent_NotCurrentPage As String = ""

            Public Shared Property tEnd As String = "</ul>"

        End Class

        ''' <summary>
        ''' Each select pairs an opening tag, a per-option pattern with {value} and {name}, and a
        ''' closing tag, and getSerachOptionSelect joins them. The option defaults here apply until
        ''' InitTemplate replaces them.
        ''' </summary>
        Public Class Search

            ''search params used

            Public Class Keywords
                ''<input name="keywords" id="keywords" type="text" maxlength="64" value="Enter Keywords..." onfocus="hideDefaultText(this, true);"/>
                Public Shared Property tContent As String = ""
            End Class

            Public Class Language
                ''<select name="language" id="language">
                Public Shared Property tBegin As String = ""

                ''<option value="">All Languages</option>
                Public Shared Property tContent As String = "<option value=""{value}"">{name}</option>"

                ''</select>
                Public Shared Property tEnd As String = "</select>"
            End Class

            Public Class Genre
                ''<select name="genre" id="genre">
                Public Shared Property tBegin As String = ""

                ''<option value="">All Genres</option>
                Public Shared Property tContent As String = "<option value=""{value}"">{name}</option>"

                ''</select>
                Public Shared Property tEnd As String = "</select>"
            End Class

            Public Class Country
                ''<select name="country" id="country">
                Public Shared Property tBegin As String = ""

                ''<option value="">All Countries</option>
                Public Shared Property tContent As String = "<option value=""{value}"">{name}</option>"

                ''</select>
                Public Shared Property tEnd As String = "</select>"
            End Class

            Public Class Button
                ''<input type="image" class="SearchButton" onclick="return searchStations();" name="0" value="0" src="../images/Buttons/WM.12/searchbutton.png" />
                Public Shared Property tContent As String = ""

            End Class

        End Class
    End Class
#End Region

#Region "radio classes"

    Public Class Genres
        Public Property Name As String
        Public Property ID As String
    End Class

    ''' <summary>
    ''' Describes one page of a listing together with the query that produced it, so getPagesNav can
    ''' rebuild links to other pages. TotalCount and ItemsPerPage share a default of 20, so a
    ''' listing with no known total counts as one page.
    ''' </summary>
    Public Class Station
        Public Property TotalCount As Integer = 20
        Public Property ItemsPerPage As Integer = 20
        Public Property CurrentPage As Integer = 1

        Public Property Genre As String = ""
        Public Property Culture As String = ""
        Public Property Language As String = ""
        Public Property Country As String = ""
        Public Property Keywords As String = ""

        Public Property From As RadioFrom = RadioFrom.Genre
        ''' <summary>
        ''' Holds the entries parsed from the current page; it stays Nothing when no result on the
        ''' page passed the field checks.
        ''' </summary>
        Public Property RadioEntrys As RadioEntry() = Nothing
    End Class

    Public Class RadioEntry
        Public Property Name As String = ""
        Public Property StationID As String = ""
        Public Property Image As String = ""
        Public Property Genre As String = ""
        Public Property Description As String = ""
        Public Property StreamUrl As String = ""
    End Class


    ''' <summary>
    ''' Keeps favourite stations in memory and persists them to the file named by
    ''' Config.fileRadioFavorites. Add stores the registry's own RadioEntry object rather than
    ''' building a new one.
    ''' </summary>
    Public Class Favorites
        ''' <summary>
        ''' A removed favourite leaves a Nothing slot instead of shrinking the array, so every
        ''' reader skips Nothing.
        ''' </summary>
        Private Shared Property RadioFavorites As RadioEntry() = Nothing

        ''' <summary>
        ''' Counts only occupied slots. For example, three loaded favourites with one removed give a
        ''' Length of 3 but a Count of 2.
        ''' </summary>
        Public Shared ReadOnly Property Count() As Integer
            Get
                If (RadioFavorites Is Nothing) Then Return 0

                Dim i As Integer = 0
                For Each ent As RadioEntry In RadioFavorites
                    If (ent IsNot Nothing) Then
                        i = i + 1
                    End If
                Next
                Return i
            End Get
        End Property


        ''' <summary>
        ''' Rebuilds the list from the saved file and registers each entry with AddRadioEntry, so
        ''' Add and Listen can find it by ID. Init should run before any Add, because it writes
        ''' slots from index 0 onward and ReDim Preserve trims the array to each new upper bound.
        ''' </summary>
        Public Shared Sub Init()

            Try
                If (IO.File.Exists(Config.fileRadioFavorites)) Then

                    ''init cache data
                    Dim xml As Xml.XmlDocument
                    xml = New Xml.XmlDocument()
                    xml.XmlResolver = Nothing
                    xml.Load(Config.fileRadioFavorites)

                    Dim node_list As Xml.XmlNodeList
                    node_list = xml.SelectNodes("/radios/radio")
                    Dim i As Integer = 0


                    Dim name As String
                    Dim id As String
                    Dim image As String
                    Dim genre As String
                    Dim steramUrl As String

                    For Each node As Xml.XmlNode In node_list

                        ' A missing title, id, image or genre attribute makes Value throw. The
                        ' outer Catch then stops the load and keeps the favourites read before
                        ' that node.
                        name = Tools.UrlDecode(node.Attributes("title").Value.Trim)
                        id = node.Attributes("id").Value.Trim
                        image = Tools.UrlDecode(node.Attributes("image").Value.Trim)
                        genre = Tools.UrlDecode(node.Attributes("genre").Value.Trim)

                        steramUrl = ""
                        ' The stream attribute is optional. Without it StreamUrl stays "", and
                        ' Listen.GetStreamUrl resolves it when the station is looked up.
                        If Not node.Attributes("stream") Is Nothing Then
                            steramUrl = Tools.UrlDecode(node.Attributes("stream").Value.Trim())
                        End If

                        ReDim Preserve RadioFavorites(i)
                        RadioFavorites(i) = New RadioEntry()
                        With RadioFavorites(i)
                            .Name = name
                            .StationID = id
                            .Image = image
                            .Genre = genre
                            .StreamUrl = steramUrl
                        End With

                        ' AddRadioEntry ignores an ID that is already registered, so a station
                        ' loaded earlier by a listing keeps that listing's object in the registry.
                        Radio.AddRadioEntry(RadioFavorites(i))

                        i = i + 1
                    Next

                End If

            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Returns the internal array itself, including any Nothing slots left by Remove.
        ''' </summary>
        Public Shared Function GetInfo() As RadioEntry()
            Return RadioFavorites
        End Function

        ''' <summary>
        ''' The entry is taken from AllRadioEntrys, so only registered stations can be added; an
        ''' unknown ID or one already among the favourites changes nothing.
        ''' </summary>
        Public Shared Sub Add(ByVal station_id As String)
            Dim ent As RadioEntry = Radio.GetRadioByStationID(station_id)
            If Not ent Is Nothing Then

                ''check exists
                Dim exists As Boolean = False
                If Not RadioFavorites Is Nothing Then
                    For Each ent_favorite In RadioFavorites
                        If Not ent_favorite Is Nothing Then
                            If (ent_favorite.StationID = station_id) Then
                                exists = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                ''add
                If Not exists Then
                    Dim i As Integer = 0
                    ' The new entry goes after the last slot, so Nothing slots left by Remove are
                    ' not reused. For a Length of 4, the array grows to 5 and index 4 receives the
                    ' entry.
                    If Not RadioFavorites Is Nothing Then i = RadioFavorites.Length
                    ReDim Preserve RadioFavorites(i)
                    RadioFavorites(i) = ent

                End If
            End If
        End Sub

        ''' <summary>
        ''' Clears the first matching slot instead of removing it, which keeps the other entries at
        ''' their indexes. Nothing reaches the disk until Save runs.
        ''' </summary>
        Public Shared Sub Remove(ByVal radio_id As String)
            If Not RadioFavorites Is Nothing Then

                For i = 0 To RadioFavorites.Length - 1
                    If Not RadioFavorites(i) Is Nothing Then
                        If RadioFavorites(i).StationID = radio_id Then
                            RadioFavorites(i) = Nothing
                            Exit For
                        End If
                    End If
                Next

            End If
        End Sub

        ''' <summary>
        ''' Writes the whole list as a new document, replacing the file. Nothing slots are skipped,
        ''' so a Save followed by Init compacts the array.
        ''' </summary>
        Public Shared Sub Save()
            Dim sb As New System.Text.StringBuilder()
            sb.Append("<?xml version=""1.0"" encoding=""utf-8""?><radios>")
            If Not RadioFavorites Is Nothing Then
                For Each ent In RadioFavorites
                    If Not ent Is Nothing Then
                        ' Text values go through Tools.UrlEncode here and Tools.UrlDecode in Init;
                        ' the ID is written with XML escaping only.
                        sb.Append(String.Format("<radio title=""{0}"" id=""{1}"" image=""{2}"" genre=""{3}"" stream=""{4}""/>", Tools.UrlEncode(ent.Name), Tools.XML.Encode(ent.StationID), Tools.UrlEncode(ent.Image), Tools.UrlEncode(ent.Genre), Tools.UrlEncode(ent.StreamUrl)))
                    End If
                Next
            End If

            sb.Append("</radios>")

            System.IO.File.WriteAllText(Config.fileRadioFavorites, sb.ToString())
        End Sub


    End Class

    ''' <summary>
    ''' getPagesNav turns this value into "genre" or "search" for the {from} placeholder.
    ''' </summary>
    Public Enum RadioFrom
        Genre
        Search
    End Enum

    Public Enum ResultFrom
        Genre
        Search
        Favorite
    End Enum

#End Region

    ''' <summary>
    ''' These events are raised synchronously from the shared methods below. The count events carry
    ''' the number of genres or the total number of search results, and the completion events carry
    ''' finished HTML.
    ''' </summary>
    Public Shared Event eventUpdateGenreCount(ByVal count As Integer)
    Public Shared Event eventUpdateSearchCount(ByVal count As Integer)
    Public Shared Event eventInitGenreCompleted(ByVal genreHtml As String)
    Public Shared Event eventInitSearchCompleted(ByVal searchHtml As String)


#Region "private functions"


    ''' <summary>
    ''' The first registration of an ID wins and later entries with the same StationID are ignored,
    ''' so a StreamUrl resolved on the stored object survives when the station shows up in another
    ''' listing.
    ''' </summary>
    Private Shared Sub AddRadioEntry(ByVal entry As RadioEntry)
        If AllRadioEntrys Is Nothing Then AllRadioEntrys = New Hashtable()
        If Not entry Is Nothing Then
            If Not AllRadioEntrys.ContainsKey(entry.StationID) Then
                AllRadioEntrys.Add(entry.StationID, entry)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Walks every entry and compares keys. The result is the very object stored by AddRadioEntry,
    ''' so changes to it are seen by every holder; Nothing means the ID was never registered.
    ''' </summary>
    Public Shared Function GetRadioByStationID(ByVal station_id As String) As RadioEntry
        If Not AllRadioEntrys Is Nothing Then
            Dim entry As DictionaryEntry
            For Each entry In AllRadioEntrys
                If entry.Key = station_id Then
                    Return CType(entry.Value, RadioEntry)
                End If
            Next
        End If

        Return Nothing
    End Function


    ''' <summary>
    ''' get html from url
    ''' </summary>
    ''' <param name="url"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetHtmlFromCache(ByVal url As String) As String
        ' Scans the cache for an exact match of the URL; a hit with usable content avoids any
        ' network request.
        Dim cache_html As String = ""
        Dim entry As DictionaryEntry
        For Each entry In CacheUrlHtmlHashtable
            If entry.Key = url Then
                cache_html = entry.Value
                Exit For
            End If
        Next

        ' Empty text, or text starting with "Exception:" or "Error:", counts as a failed earlier
        ' fetch, so the URL is requested again through EasyHttp.Send.
        If cache_html = "" Or cache_html.StartsWith("Exception:") Or cache_html.StartsWith("Error:") Then
            cache_html = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.HTTP_GET, "")
        End If

        ' The result is stored even if the new request also failed, so each call for a failing URL
        ' retries it.
        If Not CacheUrlHtmlHashtable.ContainsKey(url) Then
            CacheUrlHtmlHashtable.Add(url, cache_html)
        Else
            CacheUrlHtmlHashtable(url) = cache_html
        End If
        Return cache_html
    End Function

    ''' <summary>
    ''' cache station
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Property stationInfo As Station = Nothing


#End Region

#Region "global function"

    ''' <summary>
    ''' Reads the options of the select whose queryName is genre on the search page and returns
    ''' Nothing when none qualify.
    ''' </summary>
    Public Shared Function getGenres(ByVal html As String) As Genres()
        Dim v() As Genres = Nothing

        Dim sGenres As String = Tools.regGet(html, "<select.*queryName=""genre"".*[\s\S]+?</select>")
        ' "<option.*" runs only to the end of the line, so each option must sit on its own line in
        ' the page.
        Dim marray As ArrayList = Tools.regGetAll(sGenres, "<option.*")

        Dim i As Integer = 0
        For Each genre As String In marray

            Dim item_name As String = Tools.RemoveHtmlTags(genre)
            ' For an option line such as value="25">Adult Beats, the inner regGet yields
            ' value="25", the outer one yields "25", and removing the quotes gives the ID 25.
            Dim item_id As String = Tools.regGet(Tools.regGet(genre, "value="".*?"""), """.*?""").Replace("""", "").Trim()
            If item_id <> "" And item_name <> "" Then
                ' Options whose value is 0 are left out, as are options lacking a name or a value.
                If item_id <> "0" Then
                    ReDim Preserve v(i)
                    v(i) = New Genres()
                    With v(i) : .Name = item_name : .ID = item_id : End With
                    i = i + 1
                End If
            End If

        Next

        ' No event is raised when nothing was found.
        If Not v Is Nothing Then RaiseEvent eventUpdateGenreCount(v.Length)

        Return v
    End Function

    ''' <summary>
    ''' fetch results from genre response
    ''' </summary>
    ''' <param name="genre"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getStationFromGenre(ByVal genre As String, Optional ByVal page As Integer = 1) As Station
        Dim i As Integer = 0
        Dim marray As ArrayList
        Dim StationEntrys() As RadioEntry = Nothing

        ' The custom genre is matched by either its ID or its display name. With no custom radios
        ' the method returns Nothing and leaves stationInfo as it was.
        If (genre = customRadio.generID OrElse genre = customRadio.generName) Then
            If customRadio.radios Is Nothing OrElse customRadio.radios.Length <= 0 Then Return Nothing

            ' TotalCount keeps its default of 20 and ItemsPerPage is also 20, so Ceiling(20 / 20)
            ' = 1 page and getPagesNav returns "" for this listing. Every custom radio appears on
            ' that one page, whatever page was requested.
            stationInfo = New Station()
            With stationInfo
                .Genre = genre
                .CurrentPage = page
                .Culture = Culture
                .From = RadioFrom.Genre
            End With

            For Each ent As customRadio.radioInfo In customRadio.radios
                ReDim Preserve StationEntrys(i)
                StationEntrys(i) = New RadioEntry
                With StationEntrys(i)
                    .Name = ent.name
                    ' The stream URL doubles as the station ID, so Listen.GetStreamUrl finds a
                    ' non-empty StreamUrl on the registered entry and makes no remote lookup. Two
                    ' radios with the same stream share one registry slot.
                    .StationID = ent.streamURL
                    .StreamUrl = ent.streamURL
                    .Image = ent.imageURL
                End With

                AddRadioEntry(StationEntrys(i))
                i = i + 1
            Next

            stationInfo.RadioEntrys = StationEntrys
            Return stationInfo

        Else
            ' The offset is zero-based, so page 3 requests offset=2.
            Dim url As String = String.Format("http://www.windowsmedia.com/RadioUI/getstationsforgenre.aspx?g={0}&offset={1}&culture={2}", genre, page - 1, Culture)
            ' A cached listing for a different genre or culture is dropped so that its total is
            ' not reused.
            If Not stationInfo Is Nothing Then
                If stationInfo.Genre <> genre Or stationInfo.Culture <> Culture Then
                    stationInfo = Nothing
                End If
            End If
            Dim sHtml As String = GetHtmlFromCache(url)

            ''get result list
            marray = Tools.regGetAll(sHtml, "<div class=""fs.*>[\s\S]+?</div>")

            ' Only page 1 reads the total; later pages keep the total from the Station left by an
            ' earlier page, so page 1 of the same genre and culture must be loaded first. A
            ' GenreStationsTotal of 439 becomes a TotalCount of 439.
            If page = 1 Then
                stationInfo = New Station()
                '<div class="TotalResults">
                ' <span id="GenreStationsTotal" class="value">439</span>
                '</div>
                Dim totalstr As String = Tools.regGet(Tools.regGet(sHtml, "GenreStationsTotal.*"), "\d+")
                ' IsNumeric guards the conversion, so when no total is found the default
                ' TotalCount stays.
                If IsNumeric(totalstr) Then
                    stationInfo.TotalCount = CType(totalstr, Integer)
                End If
            End If

            With stationInfo
                .Genre = genre
                .CurrentPage = page
                .Culture = Culture
                .From = RadioFrom.Genre
            End With

            ''add
            For Each item As String In marray

                '<div class="fs1 cat2" id="MoreStation2">
                '<a href="#41493" title="Listen Now!" class="more">
                ' <span id="MoreStationName2">Digital Gypsy</span>
                '</a>
                ' </div>
                Dim sid As String = Tools.regGet(Tools.regGet(item, "stationid="".*?"""), """.*?""").Replace("""", "").Trim()
                Dim name As String = Tools.RemoveHtmlTags(Tools.regGet(item, "<span id=""MoreStationName"".*?</span>"))
                Dim image As String = Tools.regGet(Tools.regGet(item, "src=""http.*?"""), """.*?""").Replace("""", "").Trim()

                ' A result missing its ID, name or http image address is skipped, so a page can
                ' hold fewer entries than the site lists; i counts only the entries kept.
                If sid <> "" And name <> "" And image <> "" Then
                    ReDim Preserve StationEntrys(i)
                    StationEntrys(i) = New RadioEntry
                    With StationEntrys(i)
                        .Name = name.Trim()
                        .StationID = sid.Trim()
                        .Image = image.Trim()
                    End With

                    AddRadioEntry(StationEntrys(i))
                    i = i + 1
                End If

            Next


            ' If nothing was kept, RadioEntrys becomes Nothing, but the Station is still returned.
            stationInfo.RadioEntrys = StationEntrys
            Return stationInfo
        End If

    End Function

    ''' <summary>
    ''' fetch results from search url
    ''' </summary>
    ''' <param name="genre"></param>
    ''' <param name="language"></param>
    ''' <param name="country"></param>
    ''' <param name="keywords"></param>
    ''' <param name="page"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getStationFromSearch(ByVal genre As String, ByVal language As String, ByVal country As String, ByVal keywords As String, Optional ByVal page As Integer = 1) As Station
        ' Thirty results per page: page 2 requests rangeStart 31 and rangeEnd 60.
        Dim items_per_page As Short = 30
        Dim rangeStart As Integer = (page - 1) * items_per_page + 1
        Dim rangeEnd As Integer = (page - 1) * items_per_page + items_per_page
        ' Keywords arrive Base64-encoded, matching what getPagesNav puts into page links; if
        ' decoding yields "", the text is used as given.
        If keywords <> "" Then
            Dim decod_keywords = Tools.Base64.Decoder(keywords)
            If decod_keywords <> "" Then keywords = decod_keywords
        End If

        ' SortedList orders its keys alphabetically, so the query lists country, genre, keywords,
        ' language, rangeEnd and rangeStart in that order. For page 1 with every filter empty, it
        ' is rangeEnd=30&rangeStart=1.
        Dim sortlist As New SortedList()
        sortlist.Add("genre", genre)
        sortlist.Add("language", language)
        sortlist.Add("country", country)
        sortlist.Add("keywords", keywords)
        sortlist.Add("rangeStart", rangeStart)
        sortlist.Add("rangeEnd", rangeEnd)

        Dim args As String = getUrlParameter(sortlist)
        ' Returns Nothing without making a request when no parameter survives getUrlParameter.
        If args = "" Then Return Nothing

        Dim url As String = "http://www.windowsmedia.com/radioui/GetSearchResults.aspx?" + args
        Dim response As String = GetHtmlFromCache(url)

        ' Later pages reuse the existing Station and create one only if none exists, so their
        ' TotalCount comes from whatever listing was loaded before.
        If stationInfo Is Nothing Then stationInfo = New Station()

        ''result list
        If page = 1 Then
            ' Page 1 starts a fresh Station and reports the total. For a SearchResultsTotal of
            ' 1336, the count event carries 1336 and getPagesNav later shows Ceiling(1336 / 30) =
            ' 45 pages.
            stationInfo = New Station()
            '<div class="TotalResults">
            ' <span id="SearchResultsTotal" class="value">1336</span>
            '</div>
            Dim totalstr As String = Tools.regGet(Tools.regGet(response, "SearchResultsTotal.*"), "\d+")
            If IsNumeric(totalstr) Then
                stationInfo.TotalCount = CType(totalstr, Integer)
                RaiseEvent eventUpdateSearchCount(CType(totalstr, Integer))
            End If
        End If

        ' ItemsPerPage is set to 30 here, and getPagesNav depends on it to count search pages.
        With stationInfo
            .From = RadioFrom.Search
            .Culture = Culture
            .Genre = genre
            .Language = language
            .Country = country
            .Keywords = keywords
            .CurrentPage = page
            .ItemsPerPage = items_per_page
        End With


        Dim i As Integer = 0
        Dim StationEntrys() As RadioEntry = Nothing
        ' Each result block ends at its first </div>, so the fields below are read only from the
        ' text up to that point.
        Dim marray As ArrayList = Tools.regGetAll(response, "<div class=""SearchResult""[\s\S]+?</div>")
        For Each result As String In marray

            '<a name="45310"></a>
            ' <div class="play">
            ''<a class="sample" href="#45310"></a>
            '</div>
            '<div class="logo">
            '<a href="#45310" title="Click to listen - .977 The Hits Channel" id="StationLink">
            ' <img src="http://i2.windowsmedia.com/radio/images/logo/ix/0417wix.gif" alt="" class="station" />
            '</a>
            '</div>
            '<a href="#45310" class="MoreStation"></a>
            '<div class="info">
            ''<table cellpadding="0" cellspacing="0" border="0" width="100%">
            '<tr>
            ''<td class="nameCell"><a href="#45310" id="StationLink">.977 The Hits Channel</a></td>
            ''<td class="descriptionCell">Does the name mean 977, as in your favorite hits to rock you? Or .977...</td>
            ''<td class="genreCell">Variety</td>
            ''<td class="countryCell">Ireland</td>
            '</tr>
            '</table>
            '</div>
            Dim sid As String = Tools.regGet(Tools.regGet(result, "stationid="".*?"""), """.*?""").Replace("""", "").Trim()
            Dim name As String = Tools.RemoveHtmlTags(Tools.regGet(result, "<td class=""nameCell"">[\s\S]+?</td>"))
            Dim description As String = Tools.RemoveHtmlTags(Tools.regGet(result, "<td.*class=""descriptionCell"">[\s\S]+?</td>"))
            Dim desc_genre As String = Tools.RemoveHtmlTags(Tools.regGet(result, "<td class=""genreCell"">[\s\S]+?</td>"))
            ' Unlike genre listings, the image address here is read from a single-quoted src
            ' attribute.
            Dim desc_image As String = Tools.regGet(Tools.regGet(result, "src='http.*?'"), "'.*?'").Replace("'", "").Trim()


            ' Description and genre may be empty; only the ID, name and image are required.
            If sid <> "" And name <> "" And desc_image <> "" Then
                ''add
                ReDim Preserve StationEntrys(i)
                StationEntrys(i) = New RadioEntry
                With StationEntrys(i)
                    .Name = name.Trim()
                    .StationID = sid.Trim()
                    .Image = desc_image.Trim()
                    .Description = description.Trim()
                    .Genre = desc_genre.Trim()
                End With

                AddRadioEntry(StationEntrys(i))
                i = i + 1
            End If

        Next

        stationInfo.RadioEntrys = StationEntrys
        Return stationInfo

    End Function

    ''' <summary>
    ''' Builds one search select from the matching select in the page and wraps each option in the
    ''' template for the given type. A type other than language, genre or country adds no parts and
    ''' yields "", and so does a select that is not found.
    ''' </summary>
    Private Shared Function getSerachOptionSelect(ByVal type As String, ByVal html As String) As String
        Dim pattern As String = String.Format("<select.*queryName=""{0}"".*>[\s\S]+?</select>", type)
        Dim selects As String = Tools.regGet(html, pattern)
        If (selects <> "") Then
            Dim marray As ArrayList = Tools.regGetAll(selects, "<option[\s\S]+?</option>")

            Dim sb As New System.Text.StringBuilder()
            Select Case type
                Case "language"
                    sb.Append(Template.Search.Language.tBegin)
                Case "genre"
                    sb.Append(Template.Search.Genre.tBegin)
                Case "country"
                    sb.Append(Template.Search.Country.tBegin)
            End Select

            For Each item As String In marray
                Dim item_name As String = Tools.RemoveHtmlTags(item)
                ' Values are extracted the same way as in getGenres, but options with an empty or
                ' zero value are kept here.
                Dim item_value As String = Tools.regGet(Tools.regGet(item, "value="".*?"""), """.*?""").Replace("""", "").Trim()

                Dim content As String = ""
                Select Case type
                    Case "language"
                        content = Template.Search.Language.tContent
                        content = content.Replace("{value}", item_value).Replace("{name}", item_name).Trim
                        sb.Append(content)
                    Case "genre"
                        content = Template.Search.Genre.tContent
                        content = content.Replace("{value}", item_value).Replace("{name}", item_name).Trim
                        sb.Append(content)
                    Case "country"
                        content = Template.Search.Country.tContent
                        content = content.Replace("{value}", item_value).Replace("{name}", item_name).Trim
                        sb.Append(content)
                End Select

            Next

            Select Case type
                Case "language"
                    sb.Append(Template.Search.Language.tEnd)
                Case "genre"
                    sb.Append(Template.Search.Genre.tEnd)
                Case "country"
                    sb.Append(Template.Search.Country.tEnd)
            End Select


            Return sb.ToString()

        End If

        Return ""
    End Function

    ''' <summary>
    ''' Reads stationInfo without a Nothing check, so a listing must have been loaded first.
    ''' </summary>
    Public Shared Function getPagesNav() As String
        Dim curStation As Station = stationInfo
        Dim sbNav As New System.Text.StringBuilder()

        Dim from As String = "genre"
        If curStation.From = RadioFrom.Search Then from = "search" ''search page

        Dim keywords As String = ""
        If curStation.Keywords <> "" Then
            ' Keywords are Base64-encoded for the {keywords} placeholder so that
            ' getStationFromSearch can decode them when a page link is followed.
            keywords = Tools.Base64.Encoder(curStation.Keywords)
        End If

        Dim tBegin As String = Template.Pages.tBegin
        Dim tEnd As String = Template.Pages.tEnd
        Dim tContent_Current As String = Template.Pages.tContent_CurrentPage
        Dim tContent_NotCurrent As String = Template.Pages.tContent_NotCurrentPage
        tBegin = tBegin.Replace("{from}", from).Replace("{genre}", curStation.Genre).Replace("{culture}", curStation.Culture).Replace("{language}", curStation.Language).Replace("{keywords}", keywords).Replace("{country}", curStation.Country)
        sbNav.Append(tBegin)

        ' "/" divides as Double before Ceiling, so 439 results at 20 per page give Ceiling(21.95)
        ' = 22 pages.
        Dim totalPages As Integer = CInt(Math.Ceiling(curStation.TotalCount / curStation.ItemsPerPage))
        Dim currentPage As Integer = curStation.CurrentPage
        If (totalPages > 0) Then

            ' A current page beyond the last page yields only the opening and closing parts, and a
            ' single page returns "" so that no navigation is shown.
            If (curStation.CurrentPage <= totalPages) Then
                If (totalPages <= 1) Then Return ""

                For i As Integer = 1 To totalPages
                    If (i <> currentPage) Then
                        ' {page} receives the page number; the current page uses its own template
                        ' so it can be rendered differently.
                        sbNav.Append(tContent_NotCurrent.Replace("{page}", i))
                    Else
                        sbNav.Append(tContent_Current.Replace("{page}", i))
                    End If
                Next
            End If


        End If

        sbNav.Append(tEnd)
        Return sbNav.ToString()

    End Function

    ''' <summary>
    ''' Joins the non-empty values as key=value pairs separated by &amp;, URL-encoding each value.
    ''' Values that trim to "" or equal "0" are left out, so a zero filter means no filter.
    ''' </summary>
    Private Shared Function getUrlParameter(ByVal args As SortedList) As String
        Dim p As String = ""
        For Each item As DictionaryEntry In args
            If Not item.Value Is Nothing Then
                Dim value As String = item.Value.ToString.Trim()
                If Not value = "" Then
                    If (value <> "0") Then p &= "&" & item.Key & "=" & Tools.UrlEncode(value)
                End If
            End If
        Next

        ' Trimming "&" strips the separator added before the first pair; for example,
        ' "&genre=5&rangeEnd=30" becomes "genre=5&rangeEnd=30".
        p = p.Trim(CType("&", Char)) ''remove the start "&"

        Return p
    End Function


    ''' <summary>
    ''' according html to init templates
    ''' </summary>
    ''' <param name="html"></param>
    ''' <remarks></remarks>
    Public Shared Sub InitTemplate(ByVal html As String)
        ''templates
        Dim template_genres As String = Tools.regGet(html, "<TemplateGenres>[\s\S]+?</TemplateGenres>")
        ' Each section is found between pseudo-tags such as <TemplateSearch> and
        ' </TemplateSearch>; if a section is missing, its templates take whatever regGet returns
        ' when nothing matches.
        Dim template_search As String = Tools.regGet(html, "<TemplateSearch>[\s\S]+?</TemplateSearch>")
        Dim template_radio As String = Tools.regGet(html, "<TemplateResults>[\s\S]+?</TemplateResults>")

        Dim template_pages As String = Tools.regGet(html, "<TemplatePages>[\s\S]+?</TemplatePages>")

        ''genres template
        Template.Genres.tBegin = Tools.regGet(template_genres, "<ul.*")
        ' Patterns such as "<li.*" stop at the end of the line, so each template fragment must sit
        ' on one line, and the first matching line wins.
        Template.Genres.tContent = Tools.regGet(template_genres, "<li.*")

        ''results template
        Template.Results.tBegin = Tools.regGet(template_radio, "<ul.*")
        Template.Results.tContent = Tools.regGet(template_radio, "<li.*")

        ''pages template
        Template.Pages.tBegin = Tools.regGet(template_pages, "<ul.*")
        ' Page templates are marked by {CurrentPage} and {NotCurrentPage}; the marker is cut off
        ' and the rest of its line becomes the template.
        Template.Pages.tContent_CurrentPage = Tools.regGet(template_pages, "{CurrentPage}.*").Replace("{CurrentPage}", "")
        Template.Pages.tContent_NotCurrentPage = Tools.regGet(template_pages, "{NotCurrentPage}.*").Replace("{NotCurrentPage}", "")

        ''search template
        Template.Search.Keywords.tContent = Tools.regGet(Tools.regGet(template_search, "<Keywords>[\s\S]+?</Keywords>"), "<input.*")
        ' These option templates replace the defaults declared above, so their lines should carry
        ' {value} and {name} for getSerachOptionSelect to fill.
        Template.Search.Language.tBegin = Tools.regGet(Tools.regGet(template_search, "<Language>[\s\S]+?</Language>"), "<select.*")
        Template.Search.Language.tContent = Tools.regGet(Tools.regGet(template_search, "<Language>[\s\S]+?</Language>"), "<option.*")
        Template.Search.Genre.tBegin = Tools.regGet(Tools.regGet(template_search, "<Genre>[\s\S]+?</Genre>"), "<select.*")
        Template.Search.Genre.tContent = Tools.regGet(Tools.regGet(template_search, "<Genre>[\s\S]+?</Genre>"), "<option.*")
        Template.Search.Country.tBegin = Tools.regGet(Tools.regGet(template_search, "<Country>[\s\S]+?</Country>"), "<select.*")
        Template.Search.Country.tContent = Tools.regGet(Tools.regGet(template_search, "<Country>[\s\S]+?</Country>"), "<option.*")
        Template.Search.Button.tContent = Tools.regGet(Tools.regGet(template_search, "<Button>[\s\S]+?</Button>"), "<input.*")
    End Sub

    ''' <summary>
    ''' Fetches the search page for the current culture once and builds both the genre list and the
    ''' search form from it, so InitTemplate must run first. customRadio.Init must also run first
    ''' for the custom genre to appear.
    ''' </summary>
    Public Shared Sub InitGenreAndSearch()
        Dim surl As String = String.Format("http://www.windowsmedia.com/radioui/Search.aspx?culture={0}", Culture)
        Dim shtml As String = GetHtmlFromCache(surl)

        ''genre
        Dim genreList() As Genres = getGenres(shtml)
        ' The genre event is raised only when at least one genre was found; the search form below
        ' is built and raised in either case.
        If Not genreList Is Nothing Then
            Dim sbGenres As New System.Text.StringBuilder
            sbGenres.Append(Template.Genres.tBegin)

            For Each genre As Genres In genreList
                Dim genreString As String = Template.Genres.tContent
                genreString = genreString.Replace("{genreName}", genre.Name)
                genreString = genreString.Replace("{genreID}", genre.ID)
                sbGenres.Append(genreString)
            Next

            ''add custom genre
            If (Not customRadio.radios Is Nothing AndAlso customRadio.radios.Length > 0) Then
                Dim genreString As String = Template.Genres.tContent
                genreString = genreString.Replace("{genreName}", customRadio.generName)
                genreString = genreString.Replace("{genreID}", customRadio.generID)
                sbGenres.Append(genreString)
            End If

            sbGenres.Append(Template.Genres.tEnd)

            RaiseEvent eventInitGenreCompleted(sbGenres.ToString)
        End If

        ''search options
        ''language
        Dim language_options As String = getSerachOptionSelect("language", shtml)
        ''genre
        Dim genre_options As String = getSerachOptionSelect("genre", shtml)
        ''country
        Dim country_options As String = getSerachOptionSelect("country", shtml)

        ''make search string
        Dim sbSearch As New System.Text.StringBuilder
        ' The form parts are joined in a fixed order: keywords box, then the language, genre and
        ' country selects, then the button.
        With sbSearch
            ''keywords
            .Append(Template.Search.Keywords.tContent)
            ''language
            .Append(language_options)
            ''genre
            .Append(genre_options)
            ''country
            .Append(country_options)
            ''buttons
            .Append(Template.Search.Button.tContent)
        End With

        RaiseEvent eventInitSearchCompleted(sbSearch.ToString)

    End Sub

#End Region

#Region "Listen fucntions"

    ''' <summary>
    ''' listen
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Listen

        ''' <summary>
        ''' Raised with the entry once the lookup finishes, whether or not a stream was found; it is
        ''' not raised for an unknown station ID.
        ''' </summary>
        Public Shared Event eventGetRadioStreamUrlCompleted(ByVal sender As RadioEntry)

        ''' <summary>
        ''' GetStreamUrl reads this instead of taking a parameter, so it must be set before each
        ''' call.
        ''' </summary>
        Public Shared Property station_id As String = ""

        Public Shared Sub GetStreamUrl()
            Dim entry As RadioEntry = GetRadioByStationID(station_id)
            If Not entry Is Nothing Then
                ' Entries that already have a stream, such as custom radios or favourites saved
                ' with one, skip the remote lookup.
                If entry.StreamUrl = "" Then
                    Dim url As String = String.Format("http://www.windowsmedia.com/RadioTunerAPI/Service.asmx/playStation?stationID={0}&dialupDetected=true&useHighBandwidth=false&locale=en-us", station_id)
                    Dim result As String = GetHtmlFromCache(url)
                    If Not result = "" Then

                        ''<ENTRY>
                        '<ABSTRACT>
                        '</ABSTRACT>
                        '<TITLE>
                        'http://streameast4.radio-tuner.com/karma</TITLE>
                        '<AUTHOR>
                        'KARMA LOOP</AUTHOR>
                        '<REF HREF="http://streameast4.radio-tuner.com/karma"/>
                        '<COMMENTS>
                        'Bandwidth: 40</COMMENTS>
                        '</ENTRY>
                        Dim name As String = Tools.RemoveHtmlTags(Tools.regGet(result, "<TITLE>.*?</TITLE>")).Trim()
                        Dim author As String = Tools.RemoveHtmlTags(Tools.regGet(result, "<AUTHOR>.*?</AUTHOR>")).Trim()
                        ' The stream address comes from the HREF of the REF element: for <REF
                        ' HREF="x"/>, the inner regGet yields HREF="x", the outer one yields "x",
                        ' and removing the quotes leaves x.
                        Dim stream As String = Tools.regGet(Tools.regGet(result, "<REF\s+HREF="".*?"""), """.*?""").Replace("""", "").Trim()
                        Dim description As String = Tools.RemoveHtmlTags(Tools.regGet(result, "<ABSTRACT>.*?</ABSTRACT>")).Trim()

                        ' The address is stored on the registered entry itself, so later calls for
                        ' this station find it and skip the request.
                        If stream <> "" Then entry.StreamUrl = stream
                    End If

                End If

                RaiseEvent eventGetRadioStreamUrlCompleted(entry)

            End If
        End Sub

    End Class

#End Region

End Class
