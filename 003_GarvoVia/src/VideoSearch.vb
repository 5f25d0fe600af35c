' Turns search pages, Atom feeds and XML or JSON playlists from several video sites into
' SearchInfo results, each holding one VideoEntry per video in its Entrys array. Each public entry
' point builds a request URL and gets the body through GetHtmlFromCache, which stores every
' fetched body in one shared Hashtable keyed by URL. It then hands the body to a site-specific
' parser built either on XPath queries or on the regGet, regGetAll, getUrl and RemoveHtmlTags
' helpers. Parsers grow their arrays one slot at a time with ReDim Preserve and mostly return
' Nothing from an outer Catch, so callers test for Nothing before setting CurrentPage, NextPage,
' ItemsPerPage and FromWebsite. Totals are usually estimated as the highest page number found in a
' pagination block times a fixed page size. Several playlist readers report a failed fetch through
' ErrorMessage instead of returning Nothing.
Imports System.Xml
Imports System.IO
Imports System.Web
Imports System.Text
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class VideoSearch
    ''' <summary>
    ''' Returns the body cached for url, and calls EasyHttp.Send only when nothing is cached or the
    ''' cached text begins with "Exception:" or "Error:", so a failed fetch is retried on the next
    ''' call for the same URL. Whatever comes back, success or failure text, is written to the cache
    ''' and returned. Entries are never removed, because the Hashtable is private to this class and
    ''' nothing here removes entries.
    ''' </summary>
    Public Shared Function GetHtmlFromCache(url As String) As String
        Dim html As String = ""
        For Each de As DictionaryEntry In CacheUrlHtmlHashtable
            If de.Key = url Then
                html = CStr(de.Value)
                Exit For
            End If
        Next
        ' Or does not short-circuit, so all three tests run. An empty cached body also counts as a
        ' miss, so an empty response is fetched again on every call.
        If html = "" Or html.StartsWith("Exception:") Or html.StartsWith("Error:") Then
            html = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
        End If

        ' Add would throw for a key that is already present, so an existing entry is overwritten
        ' in place, for example when a cached failure string is replaced by a fresh body.
        If Not CacheUrlHtmlHashtable.ContainsKey(url) Then
            CacheUrlHtmlHashtable.Add(url, html)
        Else
            CacheUrlHtmlHashtable(url) = html
        End If
        Return html
    End Function


    ''' <summary>
    ''' Formats total minutes and seconds without rolling minutes into hours. For example, 3725
    ''' seconds gives TotalMinutes 62.08, truncated by Int to 62, and Seconds 5, so the result is
    ''' "62:05". With no As clause the declared return type is Object, holding that String.
    ''' </summary>
    Private Shared Function format_youtube_duration(ByVal secs As Long)
        Dim ts As New System.TimeSpan
        ts = System.TimeSpan.FromSeconds(secs)
        Dim duration As String
        duration = String.Format("{0:D2}:{1:D2}", CInt(Int(ts.TotalMinutes)), ts.Seconds)
        Return duration
    End Function
    ''' <summary>
    ''' Shared by every VideoSearch instance and by the shared and instance methods alike. The key
    ''' is the exact request URL string and the value is the raw response text, including failure
    ''' strings that begin with "Exception:" or "Error:".
    ''' </summary>
    Private Shared Property CacheUrlHtmlHashtable() As Hashtable = New Hashtable

    'Parse Flash video search like:https://gdata.youtube.com/feeds/api/videos?q=basketball&v=2&orderby=published&max-results=50&start-index=1&safeSearch=none
    Public Shared Function ParseYouTubeDataXML(ByVal html As String) As SearchInfo

        ' Loads the whole feed, reads paging data from the feed element and then turns each entry
        ' element into a VideoEntry. The namespace managers share the document's NameTable but
        ' each declares a single prefix (openSearch, media, gd, yt or base for Atom), so each
        ' XPath call must be given the manager that declares the prefix it uses. A failure outside
        ' the entry loop, such as a feed with no id child, returns Nothing; a failure inside the
        ' loop drops only that entry.
        Try
            Dim stm As New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(html))
            Dim xml As New XmlDocument
            Dim nsmgrApp As New XmlNamespaceManager(xml.NameTable)
            Dim nsmgrMedia As New XmlNamespaceManager(xml.NameTable)
            Dim nsmgrGD As New XmlNamespaceManager(xml.NameTable)
            Dim nsmgrYT As New XmlNamespaceManager(xml.NameTable)
            Dim nsmgr As New XmlNamespaceManager(xml.NameTable)
            nsmgrApp.AddNamespace("openSearch", "http://a9.com/-/spec/opensearchrss/1.0/")
            nsmgrMedia.AddNamespace("media", "http://search.yahoo.com/mrss/")
            nsmgrYT.AddNamespace("yt", "http://gdata.youtube.com/schemas/2007")
            nsmgr.AddNamespace("base", "http://www.w3.org/2005/Atom")
            nsmgrGD.AddNamespace("gd", "http://schemas.google.com/g/2005")
            xml.Load(stm)

            Dim node_feed As XmlNode = xml.SelectSingleNode("/base:feed", nsmgr)
            Dim feedID As String = node_feed.Item("id").InnerText.Trim()
            Dim result As New SearchInfo
            ' Title and author are optional, and this inner Try lets the parse continue when, for
            ' example, an author element has no name child; whatever was set before the failure is
            ' kept.
            Try
                If node_feed.Item("title") IsNot Nothing Then
                    result.FeedTitle = node_feed.Item("title").InnerText.Trim()
                End If
                If node_feed.Item("author") IsNot Nothing Then
                    result.AuthorName = node_feed.Item("author").Item("name").InnerText.Trim()
                End If
            Catch ex As Exception

            End Try

            ' Item finds the child by its qualified name, so the element must carry the openSearch
            ' prefix literally; if it is missing, the call throws and returns Nothing. The count
            ' is capped: "25340" becomes 1000, "730" stays 730, and a non-numeric value falls back
            ' to 50.
            Dim str_TotalResults As String = node_feed.Item("openSearch:totalResults").InnerText.Trim()
            If IsNumeric(str_TotalResults) Then
                If CDbl(str_TotalResults) > 1000 Then
                    result.TotalResults = 1000
                Else
                    result.TotalResults = str_TotalResults
                End If
            Else
                result.TotalResults = 50 'default
            End If
            ' These known standard-feed ids replace whatever total was read above with 50. Any
            ' other id keeps the count computed from totalResults.
            If Not feedID = "" Then
                Select Case feedID
                    Case "tag:youtube.com,2008:standardfeed:us:most_viewed"
                        result.TotalResults = 50
                    Case "tag:youtube.com,2008:standardfeed:us:most_discussed"
                        result.TotalResults = 50
                    Case "tag:youtube.com,2008:standardfeed:us:most_recent"
                        result.TotalResults = 50
                    Case "tag:youtube.com,2008:standardfeed:us:recently_featured"
                        result.TotalResults = 50
                    Case "tag:youtube.com,2008:standardfeed:us:top_favorites"
                        result.TotalResults = 50
                    Case "tag:youtube.com,2008:standardfeed:us:top_rated"
                        result.TotalResults = 50
                End Select
            End If
            'Parse self link
            Dim node_SelfLink As XmlNode = xml.SelectSingleNode("/base:feed/base:link[@rel='self']", nsmgr)
            ' Self and next links are copied only when the feed has them; otherwise the result
            ' keeps SearchInfo's default values for SelfLink and NextLink.
            If Not node_SelfLink Is Nothing Then
                result.SelfLink = node_SelfLink.Attributes("href").Value
            End If

            'Parse next link
            Dim node_next_link As XmlNode = xml.SelectSingleNode("/base:feed/base:link[@rel='next']", nsmgr)
            If Not node_next_link Is Nothing Then
                result.NextLink = node_next_link.Attributes("href").Value
            End If
            ' //base:entry matches Atom entries anywhere in the document. i counts only entries
            ' that were fully built, so Entrys has no empty slots between kept entries.
            Dim nodes_entry As XmlNodeList = xml.SelectNodes("//base:entry", nsmgr)
            Dim i As Integer = 0
            For Each element As XmlNode In nodes_entry
                Try
                    Dim entry As New SearchInfo.VideoEntry()
                    With entry
                        .Website = SearchInfo.SearchFrom.YouTube
                        ' title and published are required. A missing element, or a date that
                        ' DateTime.Parse cannot read, throws and this entry is skipped. The parsed
                        ' date is written back in the current culture's default format.
                        .Title = element.Item("title").InnerText.Trim()
                        .Pubdate = DateTime.Parse(element.Item("published").InnerText.Trim()).ToString
                        'get video thumbnail, duration, descirption, videoID, videoates, viewCount from media group
                        Dim node_media_group As XmlNode = element.SelectSingleNode("media:group", nsmgrMedia)
                        If Not node_media_group Is Nothing Then
                            Dim nodes_thumbnail As XmlNodeList = node_media_group.SelectNodes("media:thumbnail", nsmgrMedia)
                            Dim defaultImageURL As String = ""
                            If Not nodes_thumbnail Is Nothing Then
                                ' The first test looks for the text "yt:name" in the thumbnail's
                                ' inner text, not among its attributes. A thumbnail whose inner
                                ' text lacks it takes the Else branch, which copies that
                                ' thumbnail's url and leaves the loop, so the first such thumbnail
                                ' wins. When the text is present, a yt:name of "default" with a
                                ' non-empty url sets the image.
                                For Each nodeThumbnail As XmlNode In nodes_thumbnail
                                    If nodeThumbnail.InnerText.Contains("yt:name") Then
                                        Dim YTName As String = nodeThumbnail.Attributes("yt:name").Value.Trim()
                                        Dim url As String = nodeThumbnail.Attributes("url").Value.Trim()
                                        If YTName = "default" Then
                                            If Not url = "" Then
                                                .ImageURL = url
                                            End If
                                        ElseIf .ImageURL = "" Then
                                            .ImageURL = defaultImageURL
                                        End If
                                    Else

                                        .ImageURL = nodeThumbnail.Attributes("url").Value
                                        Exit For
                                    End If
                                Next
                            End If
                            ' Item matches the child by qualified name. A media group without a
                            ' media:category child throws here, and the per-entry Catch drops the
                            ' whole entry.
                            .Category = node_media_group.Item("media:category").InnerText

                            Dim node_descirption As XmlNode = node_media_group.SelectSingleNode("media:description", nsmgrMedia)
                            If Not node_descirption Is Nothing Then
                                .Description = node_descirption.InnerText.Trim()
                            End If

                            ' The XPath selects the seconds attribute of yt:duration. Only a
                            ' numeric value sets Seconds and Duration; otherwise both keep their
                            ' defaults and the content fallback further down may fill Duration.
                            Dim node_duration As XmlNode = node_media_group.SelectSingleNode("yt:duration/attribute::seconds", nsmgrYT)
                            If Not node_duration Is Nothing Then
                                Dim seconds As String = node_duration.Value.Trim()
                                If IsNumeric(seconds) Then
                                    .Seconds = seconds
                                    .Duration = format_youtube_duration(CLng(seconds))
                                End If
                            End If

                            Dim node_videoID As XmlNode = node_media_group.SelectSingleNode("yt:videoid", nsmgrYT)
                            If Not node_videoID Is Nothing Then
                                .VideoID = node_videoID.InnerText.Trim()
                            End If
                            Dim node_aspectRatio As XmlNode = node_media_group.SelectSingleNode("yt:aspectRatio", nsmgrYT)
                            If Not node_aspectRatio Is Nothing Then
                                .AspectRatio = node_aspectRatio.InnerText.Trim()
                            End If
                        End If

                        ' Fallback when the media group gave no video id. For an id such as
                        ' tag:x,2008:video:abc123, the last colon-separated piece, abc123, is
                        ' used. For an id that is a URL ending in /videos/abc123, that last piece
                        ' still contains slashes, so the text after the final slash of the full id
                        ' is used instead, again abc123.
                        If .VideoID = "" Then
                            Dim id As String = element.Item("id").InnerText.Trim()
                            If id.Contains(":") Then
                                Dim strArr() As String = id.Split(":")
                                .VideoID = strArr(strArr.Length - 1)
                            End If
                            If .VideoID.Contains("/") Then
                                .VideoID = id.Substring(id.LastIndexOf("/") + 1).Trim()
                            End If

                        End If
                        ' Link and RelatedURL are built from whatever VideoID holds at this point,
                        ' including an empty value when neither the media group nor the id yielded
                        ' one.
                        .Link = "http://www.youtube.com/watch?v=" & .VideoID
                        ' Each statistics group is read only when its element exists, but inside
                        ' an existing element both attributes are required: a missing numRaters,
                        ' numLikes or viewCount, for example, throws and the entry is dropped.
                        Dim statistics As New SearchInfo.VideoStatistics
                        With statistics
                            Dim node_rating As XmlNode = element.SelectSingleNode("gd:rating", nsmgrGD)
                            If Not node_rating Is Nothing Then
                                .rating_numRaters = node_rating.Attributes("numRaters").Value.Trim()
                                .rating_average = node_rating.Attributes("average").Value.Trim()
                            End If
                            Dim node_YTrating As XmlNode = element.SelectSingleNode("yt:rating", nsmgrYT)
                            If Not node_YTrating Is Nothing Then
                                .numLikes = node_YTrating.Attributes("numLikes").Value.Trim()
                                .numDislikes = node_YTrating.Attributes("numDislikes").Value.Trim()
                            End If

                            Dim node_statistic As XmlNode = element.SelectSingleNode("yt:statistics", nsmgrYT)
                            If Not node_statistic Is Nothing Then
                                .viewCount = node_statistic.Attributes("viewCount").Value.Trim()
                                .favoriteCount = node_statistic.Attributes("favoriteCount").Value.Trim()
                            End If
                        End With

                        ' When either Duration or ImageURL is still empty, both are taken from the
                        ' entry's HTML content: the first quoted src ending in .jpg and the first
                        ' run like "4:13". Both fields are overwritten together, so a thumbnail
                        ' found earlier is replaced even when only the duration was missing.
                        If .Duration = "" Or .ImageURL = "" Then
                            'Parse html content
                            Dim nodeContent As XmlNode = element.Item("content")
                            If Not nodeContent Is Nothing Then
                                Dim Html_content As String = nodeContent.InnerText
                                Dim con_imgURL As String = getUrl(regGet(Html_content, "src=""http://.*?jpg"""))
                                Dim con_duration As String = regGet(Html_content, "\d+:[\d\:]+")
                                .ImageURL = con_imgURL
                                .Duration = con_duration
                            End If
                        End If
                        .Statistics = statistics
                        .RelatedURL = "http://gdata.youtube.com/feeds/api/videos/" & .VideoID & "/related?v=2"

                    End With
                    With result
                        ' The array grows only after the entry is fully built, so an entry that
                        ' throws never leaves an empty slot. Preserve keeps the earlier entries
                        ' while index i is added.
                        ReDim Preserve .Entrys(i)
                    End With
                    result.Entrys(i) = entry
                    i = i + 1
                Catch ex As Exception

                End Try
            Next
            ' A feed with no entries, or with none that parsed, returns a result whose Entrys was
            ' never assigned here.
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    'Parse the url like this PHP:www.redtube.com/?search=php&page=2&sort.video=mostviewed&d=086400&client=php
    Public Shared Function ParseRedTubeDataXML(ByVal html As String) As SearchInfo
        ' Reads an Atom feed whose entries carry a comma-separated summary of labelled fields.
        ' Every entry needs summary, title, id, updated and content children; a missing one throws
        ' and the whole call returns Nothing. A feed with no entries also returns Nothing, because
        ' entrys stays Nothing and entrys.Length then throws.
        Try
            Dim stm As New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(html))
            Dim xml As New XmlDocument
            Dim nsmgr As New XmlNamespaceManager(xml.NameTable)
            nsmgr.AddNamespace("base", "http://www.w3.org/2005/Atom")
            xml.Load(stm)
            Dim entrys() As SearchInfo.VideoEntry = Nothing
            Dim i As Integer = 0
            Dim nodeFeed As XmlNode = xml.SelectSingleNode("/base:feed", nsmgr)
            Dim nodes As XmlNodeList = xml.SelectNodes("//base:entry", nsmgr)
            Dim j As Integer = 0
            For Each element As XmlNode In nodes
                Dim summary As String = element.Item("summary").InnerText
                Dim title As String = element.Item("title").InnerText.Trim()
                Dim id As String = element.Item("id").InnerText.Trim()
                ' The video id is the first run of five to ten digits inside the entry's id text.
                ' It also goes into the related-videos URL built below.
                Dim videoid As String = regGet(id, "\d{5,10}").Trim()
                Dim updated As String = element.Item("updated").InnerText
                Dim ImageURL As String = ""
                Dim Duration As String = ""
                Dim Rating As String = ""


                Dim Views As String = ""
                If Not (summary = "") Then

                    ' Each comma piece is trimmed and checked for a leading label. A summary like
                    ' "Duration: 10:32, Rating: 4.5, Views: 1234" yields "10:32", "4.5" and
                    ' "1234"; a piece with none of the three labels is ignored.
                    For Each str As String In summary.Split(",")
                        If str.Trim.StartsWith("Duration") Then
                            Duration = regGet(str, "\d+:[\d\:]+").Trim()
                        End If
                        If str.Trim.StartsWith("Rating") Then
                            Rating = regGet(str, "[\d\.]+")
                        End If
                        If str.Trim.StartsWith("Views") Then
                            Views = regGet(str, "\d+")
                        End If
                    Next
                End If

                If Not updated = "" Then
                    ' Parsed with the current culture and written back in its default format. An
                    ' unreadable date throws and aborts the whole parse.
                    updated = DateTime.Parse(updated).ToString
                End If
                Dim content As String = element.Item("content").InnerText
                If Not content = "" Then
                    ImageURL = regGet(content, "http://.*?jpg")
                End If
                Dim relatedURL As String = String.Format("http://embed.redtube.com/video/related_extended/?id={0}", videoid)
                ReDim Preserve entrys(i)
                entrys(i) = New SearchInfo.VideoEntry()
                With entrys(i)
                    .Website = SearchInfo.SearchFrom.RedTube
                    .Link = id
                    .VideoID = videoid
                    .ImageURL = ImageURL
                    .Title = title
                    .Duration = Duration
                    .Pubdate = updated
                    .RelatedURL = relatedURL
                End With
                i = i + 1
            Next
            Dim result As New SearchInfo
            result.Entrys = entrys
            ' Both the total and the page size are set to the number of entries parsed from this
            ' one response.
            result.TotalResults = entrys.Length
            result.ItemsPerPage = entrys.Length
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    'Parse the url like this search key PHP:Http://www.redtube.com/?search=php&page=2&sort.video=mostviewed&d=086400
    Public Shared Function ParseRedTubeDataHTML(ByVal html As String) As SearchInfo

        ' Despite its name, this parser needs well-formed XML: a root element with videos/video
        ' children whose data sits in attributes. video_id, url, thumb, publish_date, duration,
        ' rating, ratings and views must all be present, because a missing attribute is Nothing
        ' and reading it throws, which returns Nothing for the whole page.
        Try
            Dim stm As New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(html))
            Dim xml As New XmlDocument
            xml.Load(stm)
            Dim entrys() As SearchInfo.VideoEntry = Nothing
            Dim i As Integer = 0
            Dim nodes As XmlNodeList = xml.SelectNodes("/root/videos/video")
            For Each element As XmlNode In nodes
                Dim Title As String = element.Item("title").InnerText.Trim()
                Dim VideoID As String = element.Attributes("video_id").Value
                Dim url As String = element.Attributes("url").Value
                Dim imageURL As String = element.Attributes("thumb").Value
                Dim publish As String = element.Attributes("publish_date").InnerText
                Dim duration As String = element.Attributes("duration").InnerText
                Dim rating As String = element.Attributes("rating").InnerText
                Dim ratings As String = element.Attributes("ratings").InnerText

                Dim views As String = element.Attributes("views").InnerText
                Dim relatedURL As String = String.Format("http://embed.redtube.com/video/related_extended/?id={0}", VideoID)
                ReDim Preserve entrys(i)
                entrys(i) = New SearchInfo.VideoEntry()
                With entrys(i)
                    .Website = SearchInfo.SearchFrom.RedTube
                    .Link = url
                    .VideoID = VideoID
                    .ImageURL = imageURL
                    .Title = Title
                    .Duration = duration
                    .Pubdate = publish
                    .RelatedURL = relatedURL
                End With
                i = i + 1
            Next
            Dim result As New SearchInfo
            result.Entrys = entrys
            ' The root element must have a count child, or the call throws and returns Nothing. A
            ' non-numeric count leaves TotalResults at its default. With no video elements, Entrys
            ' is set to Nothing rather than to an empty array.
            Dim countStr As String = xml.SelectSingleNode("/root").Item("count").InnerText.Trim()
            If IsNumeric(countStr) Then
                result.TotalResults = countStr
            End If
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    'Parse url like this:http://www.sextube.com/find/web+cam/0/0&p=1
    Public Shared Function ParseSexTubeDataHTML(ByVal html As String) As SearchInfo
        ' Scrapes an HTML results page with regular expressions instead of a parser. The total
        ' comes from text such as "Found 1,234 Results": the inner "1,234" is taken and its commas
        ' are removed, giving "1234".
        Try
            Dim str_total As String = regGet(regGet(html, "Found\s+[\d\,]+\s+Results"), "[\d\,]+").Replace(",", "").Trim()
            ' Each result block runs from an anchor whose line mentions "media" up to the next
            ' closing anchor tag; every field below is read from that block alone.
            Dim tdList As ArrayList = regGetAll(html, "<a\s+href=.*media[\s\S]+?</a>")
            Dim entrys() As SearchInfo.VideoEntry = Nothing
            Dim i As Integer = 0
            Dim title As String
            Dim videoURL As String
            Dim videoID As String = ""
            Dim imageURL As String
            Dim duration As String
            Dim pubdate As String
            For Each str As String In tdList
                ' The title is the quoted value of the first alt attribute with its quotes
                ' removed, so alt="Beach day" gives "Beach day".
                title = regGet(regGet(str, "alt="".*?"""), """.*?""").Replace("""", "").Trim()
                videoURL = getUrl(regGet(str, "http://www.sextube.com/media.*?"""))
                ' The video id is the first run of digits found anywhere in the video URL.
                videoID = regGet(videoURL, "\d+")
                imageURL = getUrl(regGet(str, "src=""http.*?jpg"""))
                duration = regGet(str, "\d+:[\d\:]+").Trim()
                ' pubdate first holds view text such as "1,024 views". When the block has exactly
                ' four td cells, the fourth cell's text is appended, so a cell reading 85% gives
                ' "1,024 views, 85%".
                pubdate = regGet(str, "[\d\,]+\s+views").Trim()
                Dim tdList2 As ArrayList = regGetAll(str, "<td>.*?</td>")
                Dim rating As String = ""
                If tdList2.Count = 4 Then
                    rating = RemoveHtmlTags(tdList2(3).ToString()).Trim()
                End If
                If Not rating = "" Then
                    pubdate = String.Format("{0}, {1}", pubdate, rating)
                End If
                ' For a URL ending in /media/12345/web_cam_girl/, the empty piece after the final
                ' slash is skipped and "web_cam_girl" becomes "web cam girl". With no usable piece
                ' the title stays empty.
                If title = "" Then
                    'if title is empty,use title in url to instead
                    'extract video title
                    Dim vtArr() As String = videoURL.Split("/")
                    For j As Integer = vtArr.Length - 1 To 0 Step -1
                        If Not vtArr(j).Trim = "" Then
                            title = vtArr(j)
                            title = title.Replace("_", " ")
                            Exit For
                        End If
                    Next
                End If
                ReDim Preserve entrys(i)
                entrys(i) = New SearchInfo.VideoEntry()
                With entrys(i)
                    .Website = SearchInfo.SearchFrom.SexTube
                    .Link = videoURL
                    .VideoID = videoID
                    .ImageURL = imageURL
                    .Title = title
                    .Duration = duration
                    .Pubdate = pubdate
                    .RelatedURL = videoURL
                End With
                i = i + 1
            Next
            Dim result As New SearchInfo

            ' When the "Found" text was missing, the total becomes the number of blocks on this
            ' page. A page with no blocks leaves entrys as Nothing, so Length throws and the call
            ' returns Nothing.
            If IsNumeric(str_total) Then
                result.TotalResults = str_total
            Else
                result.TotalResults = entrys.Length
            End If
            result.Entrys = entrys
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Parse the html from the url like this 'Http://www.youporn.com/search/relevance/?query=php&page=2&type=straight'
    ''' </summary>
    Public Shared Function ParseYouPornDataHTML(ByVal html As String) As SearchInfo

        ' Despite its name, itemsPerPage ends up holding an estimated total. The last list item of
        ' the pagination nav is read as the last page number and multiplied by 32, so a last item
        ' of "25" gives 800. With no pagination, the total stays 32.
        Try
            Dim itemsPerPage As String = 32
            Dim paginationHtml As String = regGet(html, "<nav\s+id=""pagination"">[\s\S]+?</nav>")
            If Not paginationHtml = "" Then
                Dim pageList As ArrayList = regGetAll(paginationHtml, "<li>.*?</li>")
                If pageList.Count > 0 Then
                    itemsPerPage = RemoveHtmlTags(pageList(pageList.Count - 1))
                    ' When the last item is not a number, such as a text link, itemsPerPage keeps
                    ' that text, fails IsNumeric below, and the total falls back to the number of
                    ' entries on this page.
                    If IsNumeric(itemsPerPage) Then
                        itemsPerPage = CDbl(itemsPerPage) * 32
                    End If

                End If

            End If
            Dim liList As ArrayList = regGetAll(html, "<li\s+class=""videoBox"">[\s\S]+?</li>")
            Dim entrys() As SearchInfo.VideoEntry = Nothing
            Dim i As Integer = 0
            For Each str As String In liList
                ' Tags are stripped before decoding, so entities such as &amp; end up as plain
                ' characters in the title.
                Dim title As String = HtmlDecode(RemoveHtmlTags(regGet(str, "<a\s+class=""videoTitle"".*?</a>")))
                ' The title anchor's href is relative, so the site prefix is added. When no href
                ' is found, videoURL stays empty, and the id taken from it below is empty too.
                Dim videoURL As String = regGet(regGet(regGet(str, "<a\s+class=""videoTitle"".*?</a>"), "href="".*?"""), """.*?""").Replace("""", "")
                If Not videoURL = "" Then
                    videoURL = "http://www.youporn.com" & videoURL
                End If
                Dim videoID As String = regGet(videoURL, "\d+")
                Dim imageURL As String = getUrl(regGet(str, "src=""http.*?jpg"""))
                Dim duration As String = regGet(str, "\d+:[\d\:]+").Trim()
                Dim pubdate As String = RemoveHtmlTags(regGet(str, "<div\s+class=""views.*?</div>")).Trim()
                ' The rating heading's text is labelled and appended to the view text, giving
                ' something like "1,024 views, rating:80%" when the heading reads 80%.
                Dim rating As String = RemoveHtmlTags(regGet(str, "<h2.*ratingMainPages.*?<.h2>"))
                If Not rating = "" Then
                    rating = "rating:" & rating
                    pubdate = pubdate & ", " & rating
                End If

                ReDim Preserve entrys(i)
                entrys(i) = New SearchInfo.VideoEntry()
                With entrys(i)
                    .Website = SearchInfo.SearchFrom.YouPorn
                    .Link = videoURL
                    .VideoID = videoID
                    .ImageURL = imageURL
                    .Title = title
                    .Duration = duration
                    .Pubdate = pubdate
                    ' The related URL is always built from the digit id, even when that id is
                    ' empty.
                    .RelatedURL = String.Format("http://www.youporn.com/watch_postroll/{0}/?nplayer=1&embed=true&num=16", videoID)
                End With

                i = i + 1
            Next
            Dim result As New SearchInfo
            If IsNumeric(itemsPerPage) Then
                result.TotalResults = itemsPerPage
            Else
                result.TotalResults = entrys.Length
            End If
            result.Entrys = entrys
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Parse the html from Url like 'http://www.pornhub.com/video/search?search=angela+sue&page=2'
    ''' </summary>
    Public Shared Function ParsePornHubDataHTML(ByVal html As String) As SearchInfo

        ' Every numeric pagination item goes into a SortedList keyed by page number, so the last
        ' index holds the largest page whatever the link order. Duplicates are skipped first
        ' because Add throws on an existing key. For pages 1, 2, 3 and 12 the estimated total is
        ' 12 * 28 = 336; without pagination it stays 28.
        Try
            Dim itemsPerPage As String = 28
            Dim hash_pages As New SortedList
            Dim paginationBlock As String = regGet(html, "<ul\s+class=""pagination2"">[\s\S]+?</ul>")
            If Not paginationBlock = "" Then
                Dim pageList As ArrayList = regGetAll(paginationBlock, "<li.*?</li>")
                If pageList.Count > 0 Then
                    For Each str As String In pageList
                        Dim pageNum As String = regGet(str, "\d+")
                        If IsNumeric(pageNum) Then
                            Dim num As Integer = CInt(pageNum)
                            If Not hash_pages.Contains(num) Then
                                hash_pages.Add(num, num)
                            End If
                        End If
                    Next
                    If hash_pages.Count > 0 Then
                        Dim largestPage As Integer = hash_pages.GetByIndex(hash_pages.Keys.Count - 1)
                        itemsPerPage = largestPage * 28
                    End If
                End If

            End If


            Dim liList As ArrayList = regGetAll(html, "<li\s+class=""videoblock"">[\s\S]+?</li>")
            Dim entrys() As SearchInfo.VideoEntry = Nothing
            Dim i As Integer = 0
            For Each str As String In liList
                ' Title, link and thumbnail all come from this anchor. Its pattern needs one line
                ' that holds an http href, a title attribute and class="img", and the match runs
                ' to the next closing anchor tag.
                Dim aBlock As String = regGet(str, "<a href=""http.*title=.*class=""img"">[\s\S]+?</a>")
                Dim title As String = regGet(regGet(aBlock, "title="".*?"""), """.*?""").Replace("""", "").Trim()
                Dim videoURL As String = regGet(regGet(aBlock, "href="".*?"""), """.*?""").Replace("""", "").Trim()
                ' For a link ending in viewkey=ab12cd the id is ab12cd. A link without viewkey
                ' gives an empty id.
                Dim videoID As String = regGet(videoURL, "viewkey=\w+").Replace("viewkey=", "").Trim()
                Dim imageURL As String = getUrl(regGet(aBlock, """http.*?jpg.*?"""))
                Dim duration As String = regGet(str, "\d+:[\d\:]+").Trim()
                Dim pubdate As String = RemoveHtmlTags(regGet(str, "<span\s+class=""views.*?</span>")).Trim()

                ' The added text, when present, is appended after the view text with ", ".
                Dim added As String = RemoveHtmlTags(regGet(str, "<var\s+class=""added"">.*</var>")).Trim()
                If Not added = "" Then
                    pubdate = pubdate & ", " & added
                End If

                'extract relate url from id=''
                Dim id As String = regGet(regGet(str, "id="".*?"""), "\d+")
                Dim relatedURL As String = videoURL
                If Not id = "" Then
                    relatedURL = String.Format("http://www.pornhub.com/video_related.php?id={0}", id)
                End If
                ReDim Preserve entrys(i)
                entrys(i) = New SearchInfo.VideoEntry()
                With entrys(i)
                    .Website = SearchInfo.SearchFrom.PornHub
                    .Link = videoURL
                    .VideoID = videoID
                    .ImageURL = imageURL
                    .Title = title
                    .Duration = duration
                    .Pubdate = pubdate
                    .RelatedURL = relatedURL
                End With

                i = i + 1
            Next
            Dim result As New SearchInfo
            If IsNumeric(itemsPerPage) Then
                result.TotalResults = itemsPerPage
            Else
                result.TotalResults = entrys.Length
            End If
            result.Entrys = entrys
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Parse the html from Url like 'http://www.drtuber.com/search/videos/php?page=23'
    ''' </summary>
    Public Shared Function ParseDrTuberDataHTML(ByVal html As String) As SearchInfo

        ' Same scheme as the other HTML parsers: the largest page number in the pages block times
        ' 20 gives the estimated total, or 20 when the block or its numbers are missing. Each
        ' result block starts at an anchor with class vid_link and ends at the next closing list
        ' item.
        Try
            Dim itemsPerPage As String = 20
            Dim hash_pages As New SortedList
            'get page information
            Dim pagesBlock As String = regGet(html, "<div class=""pages""><ul>[\s\S]+?</div>")
            If Not pagesBlock = "" Then
                Dim pageList As ArrayList = regGetAll(pagesBlock, "<li>.*?</li>")
                If pageList.Count > 0 Then
                    For Each str As String In pageList
                        Dim pageNum As String = regGet(str, "\d+")
                        If IsNumeric(pageNum) Then
                            Dim num As Integer = CInt(pageNum)
                            If Not hash_pages.Contains(num) Then
                                hash_pages.Add(num, num)
                            End If

                        End If
                    Next
                    If hash_pages.Count > 0 Then
                        Dim largestPage As Integer = hash_pages.GetByIndex(hash_pages.Keys.Count - 1)
                        itemsPerPage = largestPage * 20
                    End If
                End If
            End If
            Dim vidList As ArrayList = regGetAll(html, "<a\s+class=""vid_link""[\s\S]+?</li>")
            Dim entrys() As SearchInfo.VideoEntry = Nothing
            Dim i As Integer = 0
            For Each str As String In vidList
                ' The site prefix is always added, so a block without a /video href still gets the
                ' bare site address as its link.
                Dim videoURL As String = "http://www.drtuber.com" & regGet(regGet(str, "href=""/video.*?"""), """.*?""").Replace("""", "")
                Dim title As String = regGet(regGet(str, "title="".*?"""), """.*?""").Replace("""", "")
                ' The id is the first run of four to six digits anywhere in the block, whether it
                ' sits in the link, the image name or the text.
                Dim videoID As String = regGet(str, "\d{4,6}")
                Dim imageURL As String = getUrl(regGet(str, "src=""http.*?jpg"""))
                Dim duration As String = regGet(str, "\d+:[\d\:]+").Trim()
                Dim views As String = RemoveHtmlTags(regGet(str, "views:.*"))

                Dim addtime As String = RemoveHtmlTags(regGet(str, "<span\s+class=""vi_left"">.*?</span>"))
                Dim relatedURL As String = "http://www.drtuber.com/related/" & videoID
                ' Views and add time are always joined, so the separator ", " appears even when
                ' both parts are empty.
                Dim pubdate As String = views & ", " & addtime
                ReDim Preserve entrys(i)
                entrys(i) = New SearchInfo.VideoEntry()
                With entrys(i)
                    .Website = SearchInfo.SearchFrom.DrTuber
                    .Link = videoURL
                    .VideoID = videoID
                    .ImageURL = imageURL
                    .Title = title
                    .Duration = duration
                    .Pubdate = pubdate
                    .RelatedURL = relatedURL
                End With

                i = i + 1
            Next
            Dim result As New SearchInfo
            If IsNumeric(itemsPerPage) Then
                result.TotalResults = itemsPerPage
            Else
                result.TotalResults = entrys.Length
            End If
            result.Entrys = entrys
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    '''  Parse the html from Url like 'http://www.pornerbros.com/search/hot/page58/'
    ''' </summary>
    Public Shared Function ParsePornerbrosDataHTML(ByVal html As String) As SearchInfo

        ' The largest number among the paging anchors times 36 gives the estimated total; without
        ' paging the total stays 36. Each gallery item block ends at its first closing div, so
        ' every field must appear before that point.
        Try
            Dim itemsPerPage As String = 36
            Dim hash_pages As New SortedList
            'get page information
            Dim pagesBlock As String = regGet(html, "<div\s+class=""contents_paging"".*?</div>")
            If Not pagesBlock = "" Then
                Dim pageList As ArrayList = regGetAll(pagesBlock, "<a\s+href.*?</a>")
                If pageList.Count > 0 Then
                    For Each str As String In pageList
                        Dim pageNum As String = regGet(str, "\d+")
                        If IsNumeric(pageNum) Then
                            Dim num As Integer = CInt(pageNum)
                            If Not hash_pages.Contains(num) Then
                                hash_pages.Add(num, num)
                            End If

                        End If
                    Next
                    If hash_pages.Count > 0 Then
                        Dim largestPage As Integer = hash_pages.GetByIndex(hash_pages.Keys.Count - 1)
                        itemsPerPage = largestPage * 36
                    End If
                End If
            End If
            Dim vidList As ArrayList = regGetAll(html, "<div\s+class=""contents_gallery_item""[\s\S]+?</div>")
            Dim entrys() As SearchInfo.VideoEntry = Nothing
            Dim i As Integer = 0
            For Each str As String In vidList
                ' The id is the digits of the first gid attribute in the block.
                Dim videoID As String = regGet(regGet(str, "gid="".*?"""), "\d+")
                Dim title As String = regGet(str, "alt="".*?""").Replace("alt=", "").Replace("""", "").Trim()
                ' Only the first href is used, and the prefix is always added. The "alt=" and
                ' "href=" labels and all quotes are removed with plain Replace, so the same text
                ' inside the value itself would be removed too.
                Dim videoURL As String = "http://www.pornerbros.com" & regGet(str, "href="".*?""").Replace("""", "").Replace("href=", "")
                Dim imageURL As String = regGet(str, "http.*?jpg")
                Dim duration As String = regGet(str, "\d+:[\d\:]+").Trim()
                Dim views As String = RemoveHtmlTags(regGet(str, "<span.*contents_gallery_views[\s\S]+?</span>")).Trim()
                Dim addedtime As String = RemoveHtmlTags(regGet(str, "<span.*contents_gallery_added[\s\S]+?</span>")).Trim()
                Dim relatedURL As String = videoURL
                Dim pubdate As String = addedtime

                ReDim Preserve entrys(i)
                entrys(i) = New SearchInfo.VideoEntry()
                With entrys(i)

                    .Website = SearchInfo.SearchFrom.Pornerbros
                    .Link = videoURL
                    .VideoID = videoID
                    .ImageURL = imageURL
                    .Title = title
                    .Duration = duration
                    .Pubdate = pubdate
                    .RelatedURL = relatedURL
                End With

                i = i + 1
            Next
            Dim result As New SearchInfo
            If IsNumeric(itemsPerPage) Then
                result.TotalResults = itemsPerPage
            Else
                result.TotalResults = entrys.Length
            End If
            result.Entrys = entrys
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    '''  Parse the html from Url like 'http://www.gaytube.com/index.php?view=search&term=hot&lo=&s=&t=a&p=4'
    ''' </summary>
    Public Shared Function ParseGayTubeDataHTML(ByVal html As String) As SearchInfo

        ' The largest number among the anchors in the pageLinks div times 28 gives the estimated
        ' total, or 28 without paging. Each result is a table with the exact cellspacing and
        ' cellpadding attributes given in the pattern.
        Try
            Dim itemsPerPage As String = 28
            Dim hash_pages As New SortedList
            'get page information
            Dim pagesBlock As String = regGet(html, "<div id='pageLinks'>.*?</div>")
            If Not pagesBlock = "" Then
                Dim pageList As ArrayList = regGetAll(pagesBlock, "<a.*?</a>")
                If pageList.Count > 0 Then
                    For Each str As String In pageList
                        Dim pageNum As String = regGet(str, "\d+")
                        If IsNumeric(pageNum) Then
                            Dim num As Integer = CInt(pageNum)
                            If Not hash_pages.Contains(num) Then
                                hash_pages.Add(num, num)
                            End If

                        End If
                    Next
                    If hash_pages.Count > 0 Then
                        Dim largestPage As Integer = hash_pages.GetByIndex(hash_pages.Keys.Count - 1)
                        itemsPerPage = largestPage * 28
                    End If
                End If

            End If
            Dim tables As ArrayList = regGetAll(html, "<table cellspacing='2' cellpadding='0'>[\s\S]+?</table>")
            Dim entrys() As SearchInfo.VideoEntry = Nothing
            Dim i As Integer = 0
            For Each str As String In tables
                ' The id is the number in an id="T12345" attribute, giving 12345.
                Dim videoID As String = regGet(regGet(str, "id=""T\d+"""), "\d+")
                Dim videoURL As String = getUrl(regGet(str, "href=""http://www.gaytube.com/media.*?"""))
                Dim title As String = RemoveHtmlTags(regGet(str, "<h2.*?</h2>"))
                Dim imageURL As String = getUrl(regGet(str, "src='http.*?jpg'"))
                Dim duration As String = regGet(str, "\d+:[\d\:]+").Trim()
                ' Views are the first digits-and-commas run after "Views:", for example "1,234". A
                ' non-empty count gets " views" appended.
                Dim views As String = regGet(regGet(str, "Views:.*"), "[\d\,]+")


                Dim addtime As String = RemoveHtmlTags(regGet(str, "Added:.*")).Replace("Added:", "").Trim()

                If Not views = "" Then
                    views &= " views"
                End If

                'extract related link from url
                Dim keys As String = ""
                ' The last non-empty URL segment becomes the related-search term. It is encoded
                ' first and then each underscore is replaced with %20, so underscore-separated
                ' slugs search as separate words.
                Dim urlParts() As String = videoURL.Split("/")
                For j As Integer = urlParts.Length - 1 To 0 Step -1
                    If Not urlParts(j).Trim() = "" Then
                        keys = urlParts(j)
                        keys = UrlEncode(keys)
                        keys = keys.Replace("_", "%20")
                        Exit For
                    End If
                Next
                Dim relatedURL As String = String.Format("http://www.gaytube.com/common/ajax_tabs/media_tabs.php?action=related&term={0}", keys)
                ' The separator ", " is present even when both views and add time are empty.
                Dim pubdate As String = views & ", " & addtime
                ReDim Preserve entrys(i)
                entrys(i) = New SearchInfo.VideoEntry()
                With entrys(i)
                    .Website = SearchInfo.SearchFrom.GayTube
                    .Link = videoURL
                    .VideoID = videoID
                    .ImageURL = imageURL
                    .Title = title
                    .Duration = duration
                    .Pubdate = pubdate
                    .RelatedURL = relatedURL
                End With

                i = i + 1
            Next
            Dim result As New SearchInfo
            If IsNumeric(itemsPerPage) Then
                result.TotalResults = itemsPerPage
            Else
                result.TotalResults = entrys.Length
            End If
            result.Entrys = entrys
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    '''  Parse the html from Url like 'http://www.extremetube.com/videos?search=php&o=mr&page=3'
    ''' </summary>
    Public Shared Function ParseExtremeTubeDataHTML(ByVal html As String) As SearchInfo

        ' The largest page number among pagination items that have an id and a page= link, times
        ' 28, gives the estimated total; without such items it stays 28. Each result is a list
        ' item whose id starts with obj.
        Try
            Dim itemsPerPage As String = 28
            Dim hash_pages As New SortedList
            'get page information
            Dim pagesBlock As String = regGet(html, "<ul class=""pagination"">[\s\S]+?</ul>")
            If Not pagesBlock = "" Then
                Dim pageList As ArrayList = regGetAll(pagesBlock, "<li\s+id=.*page=.*?</li>")
                If pageList.Count > 0 Then
                    For Each str As String In pageList
                        Dim pageNum As String = regGet(str, "\d+")
                        If IsNumeric(pageNum) Then
                            Dim num As Integer = CInt(pageNum)
                            If Not hash_pages.Contains(num) Then
                                hash_pages.Add(num, num)
                            End If
                        End If
                    Next
                    If hash_pages.Count > 0 Then
                        Dim largestPage As Integer = hash_pages.GetByIndex(hash_pages.Keys.Count - 1)
                        itemsPerPage = largestPage * 28
                    End If
                End If

            End If
            Dim tables As ArrayList = regGetAll(html, "<li id=""obj[\s\S]+?</li>")
            Dim entrys() As SearchInfo.VideoEntry = Nothing
            Dim i As Integer = 0
            For Each str As String In tables
                ' The id comes from the block's objNNN text, so obj12345 gives 12345.
                Dim videoID As String = regGet(regGet(str, "obj\d+"), "\d+")
                Dim h2 As String = regGet(str, "<h2[\s\S]+?</h2>")
                ' The inner pattern is greedy, but it only sees the single title="..." match from
                ' the outer call, so the quotes are removed and the attribute value is left.
                Dim title As String = regGet(regGet(str, "title="".*?"""), """.*""").Replace("""", "").Trim()
                ' The link is the first URL inside the h2 heading, and it also serves as the
                ' related URL.
                Dim videoURL As String = getUrl(h2)
                Dim imageURL As String = getUrl(regGet(str, "src=""http.*?"""))
                Dim duration As String = regGet(str, "\d+:[\d\:]+").Trim()
                Dim pubdate As String = RemoveHtmlTags(regGet(str, "<div\s+class="".*views-block"">.*?</div>")).Trim()
                Dim percent As String = RemoveHtmlTags(regGet(str, "<div\s+class=""percentage"">.*?</div>"))

                ReDim Preserve entrys(i)
                entrys(i) = New SearchInfo.VideoEntry()
                With entrys(i)
                    .Website = SearchInfo.SearchFrom.ExtremeTube
                    .Link = videoURL
                    .VideoID = videoID
                    .ImageURL = imageURL
                    .Title = title
                    .Duration = duration
                    .Pubdate = pubdate
                    .RelatedURL = videoURL
                End With

                i = i + 1
            Next
            Dim result As New SearchInfo
            If IsNumeric(itemsPerPage) Then
                result.TotalResults = itemsPerPage
            Else
                result.TotalResults = entrys.Length
            End If
            result.Entrys = entrys
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    '''  Parse the html from Url like 'http://www.spankwire.com/search/Straight/keyword/sister+bro?Sort=Relevance&Page=1'
    ''' </summary>
    Public Shared Function ParseSpankWireDataHTML(ByVal html As String) As SearchInfo

        ' The largest number among pager items linking with Page= times 24 gives the estimated
        ' total; without a pager it stays 24.
        Try
            Dim itemsPerPage As String = 24
            Dim hash_pages As New SortedList
            'get page information
            Dim pagesBlock As String = regGet(html, "<ul class=""pager[\s\S]+?</ul>")
            If Not pagesBlock = "" Then
                Dim pageList As ArrayList = regGetAll(pagesBlock, "<li>.*Page=.*</li>")
                If pageList.Count > 0 Then
                    For Each str As String In pageList
                        Dim pageNum As String = regGet(str, "\d+")
                        If IsNumeric(pageNum) Then
                            Dim num As Integer = CInt(pageNum)
                            If Not hash_pages.Contains(num) Then
                                hash_pages.Add(num, num)
                            End If
                        End If
                    Next
                    If hash_pages.Count > 0 Then
                        Dim largestPage As Integer = hash_pages.GetByIndex(hash_pages.Keys.Count - 1)
                        itemsPerPage = largestPage * 24
                    End If
                End If

            End If
            ' Result blocks are delimited by the HTML comments videothumb and end, so a card
            ' without the end marker runs into the next one.
            Dim contents As ArrayList = regGetAll(html, "<!-- videothumb -->[\s\S]+?<!-- end -->")
            Dim entrys() As SearchInfo.VideoEntry = Nothing
            Dim i As Integer = 0
            For Each str As String In contents
                Dim h3 As String = regGet(str, "<h3[\s\S]+?</h3>")
                ' The h3 tags are removed before entities are decoded, so an encoded angle bracket
                ' in a title is kept as a literal character.
                Dim title As String = HtmlDecode(RemoveHtmlTags(h3))
                Dim videoURL As String = regGet(regGet(h3, "href="".*?"""), """.*?""").Replace("""", "").Trim()
                If Not videoURL = "" Then
                    videoURL = "http://www.spankwire.com" & videoURL
                End If

                ' The id is the digits after "video" in the link, so /video12345/ gives 12345. The
                ' link gets the site prefix only when an href was found.
                Dim videoID As String = regGet(regGet(videoURL, "video\d+"), "\d+")
                Dim imageURL As String = regGet(str, "http.*?jpg")
                Dim duration As String = regGet(str, "\d+:[\d\:]+").Trim()
                Dim pubdate As String = RemoveHtmlTags(regGet(str, "<span\s+class=""views\s+float-left"".*?</span>")).Trim()


                Dim rating As String = regGet(regGet(str, "\d+.*%"), "\d+")
                If Not rating = "" Then
                    rating = rating & "%"
                End If


                Dim relatedURL As String = String.Format("http://www.spankwire.com/WebServices/Content/PlayerRelated.aspx?ArticleID={0}", videoID)
                ReDim Preserve entrys(i)
                entrys(i) = New SearchInfo.VideoEntry()
                With entrys(i)

                    .Website = SearchInfo.SearchFrom.SpankWire
                    .Link = videoURL
                    .VideoID = videoID
                    .ImageURL = imageURL
                    .Title = title
                    .Duration = duration
                    .Pubdate = pubdate
                    .RelatedURL = relatedURL
                End With

                i = i + 1
            Next
            Dim result As New SearchInfo
            If IsNumeric(itemsPerPage) Then
                result.TotalResults = itemsPerPage
            Else
                result.TotalResults = entrys.Length
            End If
            result.Entrys = entrys
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function



    ''' <summary>
    ''' Estimates a total count: itemsPerPage times the largest numeric match of regexp in html. It
    ''' returns itemsPerPage unchanged when html is empty or when nothing numeric matches. Callers
    ''' pass "\d+", so each match is already a page number; a pagination block reading "1 2 3 ...
    ''' 10" gives 10 * 36 = 360. The SortedList keeps keys ascending, so the last index holds the
    ''' largest page.
    ''' </summary>
    Private Function GetTotalItemsCount(ByVal html As String, ByVal regexp As String, ByVal itemsPerPage As Integer) As Integer
        Dim totalItemsCount As Integer = itemsPerPage
        If Not html = "" Then
            Dim pageList As ArrayList = regGetAll(html, regexp)
            If pageList.Count > 0 Then
                Dim hash_pages As New SortedList
                For Each str As String In pageList
                    Dim pageNum As String = regGet(str, "\d+")
                    If IsNumeric(pageNum) Then
                        Dim num As Integer = CInt(pageNum)
                        If Not hash_pages.Contains(num) Then
                            hash_pages.Add(num, num)
                        End If
                    End If
                Next
                If hash_pages.Count > 0 Then
                    Dim largestPage As Integer = CInt(hash_pages.GetByIndex(hash_pages.Keys.Count - 1))
                    totalItemsCount = largestPage * itemsPerPage
                End If
            End If
        End If
        Return totalItemsCount
    End Function

    ''' <summary>
    '''  Get video search result information class
    ''' </summary>
    ''' <param name="FromWebSite">Which website's video</param>
    ''' <param name="SearchKey">The key word you want to search</param>
    ''' <param name="CurrentPage">Defult search page </param>
    ''' <param name="Category">Search videos' category,defuelt is too all</param>
    ''' <returns>search video result information class </returns>
    Public Function GetSearchResult(ByVal FromWebSite As SearchInfo.SearchFrom, ByVal SearchKey As String, Optional ByVal CurrentPage As Integer = 1, Optional ByVal Category As String = "") As SearchInfo
        ' Dispatches on FromWebSite. Each branch formats that site's search URL with the encoded
        ' key and page, fetches it through the cache, and either calls a parser or parses inline.
        ' Paging fields are set only on a non-Nothing result. Page 0 becomes 1 but a negative page
        ' is passed through, and any exception returns Nothing. An unknown site also returns
        ' Nothing.
        Try
            ' The key is encoded once here. The YouTube branch forwards this encoded key to the
            ' overload, which appends it without encoding again.
            SearchKey = UrlEncode(SearchKey)
            If CurrentPage = 0 Then CurrentPage = 1
            Select Case FromWebSite
                Case SearchInfo.SearchFrom.SexTube
                    Dim url As String = String.Format("http://www.sextube.com/find/{0}/0/0&p={1}&s=mr&t=a/", SearchKey, CurrentPage)
                    Dim html As String = GetHtmlFromCache(url)
                    Dim result As SearchInfo = ParseSexTubeDataHTML(html)
                    If Not result Is Nothing Then
                        With result
                            .CurrentPage = CurrentPage
                            .NextPage = CurrentPage + 1
                            .ItemsPerPage = 40
                            .FromWebsite = FromWebSite
                        End With
                    End If
                    Return result
                Case SearchInfo.SearchFrom.RedTube
                    ' An empty category or the text "All Category" means no filter; any other
                    ' value is appended as a category query parameter.
                    If Not Category = "" And Not Category = "All Category" Then
                        Category = "&category=" & Category
                    Else
                        Category = ""
                    End If
                    Dim url As String = String.Format("http://api.redtube.com/?data=redtube.Videos.searchVideos&output=xml&search={0}&page={1}{2}", SearchKey, CurrentPage, Category)
                    Dim html As String = GetHtmlFromCache(url)
                    Dim result As SearchInfo = ParseRedTubeDataHTML(html)
                    If Not result Is Nothing Then
                        With result
                            .CurrentPage = CurrentPage
                            .NextPage = CurrentPage + 1
                            .ItemsPerPage = 20
                            .FromWebsite = FromWebSite
                        End With
                    End If
                    Return result
                Case SearchInfo.SearchFrom.YouPorn
                    ' Here the category must be numeric. "0" means no filter, and AndAlso keeps an
                    ' empty string away from CDbl, but a non-numeric value makes CDbl throw, so
                    ' the whole search returns Nothing.
                    If Not Category = "" AndAlso Not CDbl(Category) = 0 Then
                        Category = "&category_id=" & Category
                    Else
                        Category = ""
                    End If
                    Dim url As String = String.Format("http://www.youporn.com/search/relevance/?query={0}&page={1}&type=straight{2}", SearchKey, CurrentPage, Category)
                    Dim html As String = GetHtmlFromCache(url)
                    Dim result As SearchInfo = ParseYouPornDataHTML(html)
                    If Not result Is Nothing Then
                        With result
                            .CurrentPage = CurrentPage
                            .NextPage = CurrentPage + 1
                            .ItemsPerPage = 32
                            .FromWebsite = FromWebSite
                        End With
                    End If
                    Return result
                Case SearchInfo.SearchFrom.PornHub
                    If Not Category = "" AndAlso Not CDbl(Category) = 0 Then
                        Category = "&c=" & Category
                    Else
                        Category = ""
                    End If
                    Dim url As String = String.Format("http://www.pornhub.com/video/search?search={0}&page={1}{2}", SearchKey, CurrentPage, Category)
                    Dim html As String = GetHtmlFromCache(url)
                    Dim result As SearchInfo = ParsePornHubDataHTML(html)
                    If Not result Is Nothing Then
                        With result
                            .CurrentPage = CurrentPage
                            .NextPage = CurrentPage + 1
                            .ItemsPerPage = 28
                            .FromWebsite = FromWebSite
                        End With
                    End If
                    Return result
                Case SearchInfo.SearchFrom.Pornerbros
                    Dim url As String = String.Format("http://www.pornerbros.com/search/{0}/page{1}/", SearchKey, CurrentPage)
                    Dim html As String = GetHtmlFromCache(url)
                    Dim result As SearchInfo = ParsePornerbrosDataHTML(html)
                    If Not result Is Nothing Then
                        With result
                            .CurrentPage = CurrentPage
                            .NextPage = CurrentPage + 1
                            .ItemsPerPage = 36
                            .FromWebsite = FromWebSite
                        End With
                    End If
                    Return result
                Case SearchInfo.SearchFrom.SpankWire
                    Dim url As String = String.Format("http://www.spankwire.com/search/Straight/keyword/{0}?Sort=Relevance&Page={1}", SearchKey, CurrentPage)
                    Dim html As String = GetHtmlFromCache(url)
                    Dim result As SearchInfo = ParseSpankWireDataHTML(html)
                    If Not result Is Nothing Then
                        With result
                            .CurrentPage = CurrentPage
                            .NextPage = CurrentPage + 1
                            .ItemsPerPage = 24
                            .FromWebsite = FromWebSite
                        End With
                    End If
                    Return result
                Case SearchInfo.SearchFrom.ExtremeTube
                    Dim url As String = String.Format("http://www.extremetube.com/videos?search={0}&o=mr&page={1}", SearchKey, CurrentPage)
                    Dim html As String = GetHtmlFromCache(url)
                    Dim result As SearchInfo = ParseExtremeTubeDataHTML(html)
                    If Not result Is Nothing Then
                        With result
                            .CurrentPage = CurrentPage
                            .NextPage = CurrentPage + 1
                            .ItemsPerPage = 28
                            .FromWebsite = FromWebSite
                        End With
                    End If
                    Return result
                Case SearchInfo.SearchFrom.GayTube
                    Dim url As String = String.Format("http://www.gaytube.com/index.php?view=search&term={0}&lo=&s=&t=a&p={1}", SearchKey, CurrentPage)
                    Dim html As String = GetHtmlFromCache(url)
                    Dim result As SearchInfo = ParseGayTubeDataHTML(html)
                    If Not result Is Nothing Then
                        With result
                            .CurrentPage = CurrentPage
                            .NextPage = CurrentPage + 1
                            .ItemsPerPage = 28
                            .FromWebsite = FromWebSite
                        End With
                    End If
                    Return result
                Case SearchInfo.SearchFrom.DrTuber
                    Dim url As String = String.Format("http://www.drtuber.com/search/videos/{0}/{1}", SearchKey, CurrentPage)
                    Dim html As String = GetHtmlFromCache(url)
                    Dim result As SearchInfo = ParseDrTuberDataHTML(html)
                    If Not result Is Nothing Then
                        With result
                            .CurrentPage = CurrentPage
                            .NextPage = CurrentPage + 1
                            .ItemsPerPage = 20
                            .FromWebsite = FromWebSite
                        End With
                    End If
                    Return result
                ' Both sites share this inline parse; only the URL and the result-block pattern
                ' differ, and each entry's Website is set to whichever of the two was asked for.
                Case SearchInfo.SearchFrom.Xnxx, SearchInfo.SearchFrom.Xvideos
                    Dim url As String = ""
                    Dim regexp As String = ""
                    Select Case FromWebSite
                        Case SearchInfo.SearchFrom.Xnxx
                            url = String.Format("http://video.xnxx.com/?k={0}&p={1}", SearchKey, CurrentPage)
                            regexp = "<li><div align=""center"">[\s\S]+?<\/li>"
                        Case SearchInfo.SearchFrom.Xvideos
                            url = String.Format("http://www.xvideos.com/?k={0}&p={1}", SearchKey, CurrentPage)
                            regexp = "<td width=""183"">[\s\S]+?<\/td>"
                    End Select
                    Dim html As String = GetHtmlFromCache(url)
                    ' The pagination div's largest number times 36 becomes the total, or 36 when
                    ' there is no pagination. Because the helper returns an Integer, the String
                    ' always holds digits.
                    Dim total_count As String = GetTotalItemsCount(regGet(html, "<div id=""pag""[\s\S]+?<\/div>"), "\d+", 36)
                    Dim PageList As ArrayList = regGetAll(html, regexp)
                    Dim entrys() As SearchInfo.VideoEntry = Nothing
                    Dim j As Integer = 0
                    For Each str As String In PageList
                        Dim Title As String = RemoveHtmlTags(regGet(str, "<span.*?<\/span>"))
                        Dim VideoURL As String = getUrl(regGet(str, """http.*video\d+\/.*?"""))
                        Dim VideoID As String = regGet(regGet(str, "video\d+"), "\d+")
                        Dim Imgurl As String = getUrl(regGet(str, "src=""http.*?"""))
                        ' The duration is the first parenthesised run of digits, letters and
                        ' spaces with its brackets removed, so "(10 min)" becomes "10 min".
                        Dim Duration As String = regGet(str, "\([\d\s\w]+\)").Replace("(", "").Replace(")", "").Trim()
                        ' Rating text such as "Rated 87%" is preferred, with a "Quality ...%" line
                        ' as the fallback. It is stored in Pubdate because the entry has no rating
                        ' field used here.
                        Dim Rated As String = regGet(str, "Rated.*%")
                        If Rated = "" Then
                            Rated = regGet(str, "Quality.*%")
                        End If
                        Dim FileUrl As String = VideoURL
                        ReDim Preserve entrys(j)
                        entrys(j) = New SearchInfo.VideoEntry()
                        With entrys(j)

                            .Website = FromWebSite
                            .Link = VideoURL
                            .VideoID = VideoID
                            .ImageURL = Imgurl
                            .Title = Title
                            .Duration = Duration
                            .Pubdate = Rated
                            .RelatedURL = FileUrl
                        End With

                        j = j + 1
                    Next
                    ' total_count always holds digits, so this branch sets TotalResults from it. A
                    ' page with no matching blocks therefore still returns a result, with Entrys
                    ' left as Nothing.
                    Dim result As New SearchInfo
                    If IsNumeric(total_count) Then
                        result.TotalResults = total_count
                    Else
                        result.TotalResults = entrys.Length
                    End If
                    With result
                        .Entrys = entrys
                        .CurrentPage = CurrentPage
                        .NextPage = CurrentPage + 1
                        .ItemsPerPage = 36
                        .FromWebsite = FromWebSite
                    End With
                    Return result
                Case SearchInfo.SearchFrom.Porntube
                    Dim url As String = String.Format("http://www.porntube.com/search?q={0}&p={1}", SearchKey, CurrentPage)
                    Dim html As String = GetHtmlFromCache(url)
                    ' The largest number in the pages div times 38 gives the total, or 38 without
                    ' pages.
                    Dim total_count As String = GetTotalItemsCount(regGet(html, "<div class=""pages small-ind"">[\s\S]+?<\/div>"), "\d+", 38)
                    ' The list is narrowed in two steps: first the pictures ul, then each li
                    ' inside it, so list items elsewhere on the page are ignored.
                    Dim PageList As String = regGet(html, "<ul class=""pictures"" id=""pictures"">[\s\S]+?<\/ul>")
                    Dim PageList2 As ArrayList = regGetAll(PageList, "<li>[\s\S]+?<\/li>")
                    Dim entrys() As SearchInfo.VideoEntry = Nothing
                    Dim i As Integer = 0
                    For Each str As String In PageList2
                        Dim VideoURL As String = "http://www.porntube.com" & regGet(regGet(str, "href=""\/videos\/.*?"""), """.*""").Replace("""", "").Trim()
                        ' The id is the digits after the first underscore followed by digits in
                        ' the link, so a link ending in some-title_12345 gives 12345.
                        Dim VideoID As String = regGet(regGet(VideoURL, "_\d+"), "\d+").Trim()
                        Dim Title As String = regGet(regGet(str, "alt="".*?"""), """.*?""").Replace("""", "").Trim()
                        ' This pattern expects thumbnails ending in "jpeg", not "jpg".
                        Dim Imgurl As String = getUrl(regGet(str, "src=""http.*?jpeg"""))
                        Dim Duration As String = regGet(str, "\d+:[\d\:]+").Trim()
                        Dim pubdate As String = RemoveHtmlTags(regGet(str, "<span class=""right-side"">.*"))
                        Dim relatedurl As String = VideoURL
                        ReDim Preserve entrys(i)
                        entrys(i) = New SearchInfo.VideoEntry()
                        With entrys(i)

                            .Website = FromWebSite
                            .Link = VideoURL
                            .VideoID = VideoID
                            .ImageURL = Imgurl
                            .Title = Title
                            .Duration = Duration
                            .Pubdate = pubdate
                            .RelatedURL = relatedurl
                        End With

                        i = i + 1
                    Next
                    Dim result As New SearchInfo
                    If IsNumeric(total_count) Then
                        result.TotalResults = total_count
                    Else
                        result.TotalResults = entrys.Length
                    End If

                    With result
                        .Entrys = entrys
                        .CurrentPage = CurrentPage
                        .NextPage = CurrentPage + 1
                        .ItemsPerPage = 38
                        .FromWebsite = FromWebSite
                    End With

                    Return result
                Case SearchInfo.SearchFrom.Mofosex
                    Dim url As String = String.Format("http://www.mofosex.com/search/{0}-{1}.html", SearchKey, CurrentPage)

                    Dim html As String = GetHtmlFromCache(url)
                    ' The largest number in the pagination list times 26 gives the total, or 26
                    ' without pagination.
                    Dim total_count As String = GetTotalItemsCount(regGet(html, "<ul class=""pagination-list[\s\S]+?</ul>"), "\d+", 26)
                    Dim PageList As ArrayList = regGetAll(html, "<li id=""videoBlock[\s\S]+?<\/li>")
                    Dim entrys() As SearchInfo.VideoEntry = Nothing
                    Dim i As Integer = 0
                    For Each str As String In PageList
                        Dim VideoURL As String = "http://www.mofosex.com" & regGet(regGet(str, "href=""\/videos\/\d+.*?"""), """.*""").Replace("""", "").Trim()
                        ' The id is the first number enclosed by slashes in the link, so
                        ' /videos/12345/name gives 12345.
                        Dim VideoID As String = regGet(regGet(VideoURL, "\/\d+\/"), "\d+").Trim()
                        Dim Title As String = regGet(regGet(str, "alt="".*?"""), """.*?""").Replace("""", "").Trim()
                        Dim Imgurl As String = getUrl(regGet(str, "src=""http.*?jpg"))
                        Dim Duration As String = regGet(str, "\d+:[\d\:]+").Trim()

                        Dim views As String = RemoveHtmlTags(regGet(str, "<div.*views.*"))
                        Dim relatedurl As String = VideoURL
                        ReDim Preserve entrys(i)
                        entrys(i) = New SearchInfo.VideoEntry()
                        With entrys(i)

                            .Website = FromWebSite
                            .Link = VideoURL
                            .VideoID = VideoID
                            .ImageURL = Imgurl
                            .Title = Title
                            .Duration = Duration
                            .Pubdate = views
                            .RelatedURL = relatedurl
                        End With

                        i = i + 1
                    Next
                    Dim result As New SearchInfo
                    If IsNumeric(total_count) Then
                        result.TotalResults = total_count
                    Else
                        result.TotalResults = entrys.Length
                    End If

                    With result
                        .Entrys = entrys
                        .CurrentPage = CurrentPage
                        .NextPage = CurrentPage + 1
                        .ItemsPerPage = 26
                        .FromWebsite = FromWebSite
                    End With

                    Return result
                Case SearchInfo.SearchFrom.YouTube
                    ' Forwards to the filtered overload with any quality, any duration, any upload
                    ' time, no language and no category; the Category argument given here is not
                    ' passed on.
                    Return GetSearchResult(SearchInfo.SearchFrom.YouTube, SearchKey, CurrentPage, SearchVideoQualityType.AnyQuality, SearchVideoDuration.Any, SearchVideoLastUpdate.Any, "", "")
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a query for the Atom video feed with fixed version, key, ordering, a page size of 50
    ''' and a safe-search setting, plus optional filters. Page 3 gives start-index (3 - 1) * 50 + 1
    ''' = 101, and page 0 or below is treated as page 1. SearchKey is appended exactly as given, so
    ''' it must already be URL-encoded. Paging fields are set only when the feed parsed.
    ''' </summary>
    Public Function GetSearchResult(ByVal FromWebSite As SearchInfo.SearchFrom, ByVal SearchKey As String, ByVal CurrentPage As Integer, ByVal VideoQuality As SearchVideoQualityType, ByVal VideoDuration As SearchVideoDuration, ByVal VideoLastUpdate As SearchVideoLastUpdate, ByVal VideoLanguage As String, Optional ByVal Category As String = "") As SearchInfo
        Try
            If CurrentPage <= 0 Then
                CurrentPage = 1
            End If
            Dim start_index As Integer = (CurrentPage - 1) * 50 + 1
            ' The SortedList writes parameters out in sorted key order, not in the order they are
            ' added. Add throws on a repeated key, and each key is added at most once on any path
            ' here.
            Dim optionParams As New SortedList
            With optionParams
                .Add("v", "2")
                .Add("key", "YOUR_YOUTUBE_API_KEY")
                .Add("orderby", "published")
                .Add("max-results", "50")
                .Add("safeSearch", "none")
                .Add("start-index", start_index)

                If Not Category = "" Then
                    .Add("category", Category)
                End If
            End With
            If VideoQuality = SearchVideoQualityType.HighQuality Then
                optionParams.Add("hd", "true")
            End If

            ' Any, and any other value not listed, adds no duration parameter at all.
            Select Case VideoDuration
                Case SearchVideoDuration.Long
                    optionParams.Add("duration", "long")
                Case SearchVideoDuration.Medium
                    optionParams.Add("duration", "medium")
                Case SearchVideoDuration.Short
                    optionParams.Add("duration", "short")
            End Select

            ' Any is sent explicitly as all_time instead of being left out.
            Select Case VideoLastUpdate
                Case SearchVideoLastUpdate.Any
                    optionParams.Add("time", "all_time")
                Case SearchVideoLastUpdate.PastMonth
                    optionParams.Add("time", "this_month")
                Case SearchVideoLastUpdate.PastWeek
                    optionParams.Add("time", "this_week")
                Case SearchVideoLastUpdate.Past24Hours
                    optionParams.Add("time", "today")
            End Select
            If Not VideoLanguage = "" Then
                optionParams.Add("lr", VideoLanguage)
            End If

            ' Each pair is written as &key=value with no encoding. The leading ampersand of the
            ' first pair joins it to the q parameter.
            Dim params As String = ""
            For Each de As DictionaryEntry In optionParams
                Dim key As String = de.Key.ToString()
                Dim value As String = de.Value.ToString()
                params &= String.Format("&{0}={1}", key, value)
            Next
            Dim url As String = "https://gdata.youtube.com/feeds/api/videos?q=" & SearchKey & params
            Dim html As String = GetHtmlFromCache(url)
            Dim result As SearchInfo = ParseYouTubeDataXML(html)
            If Not result Is Nothing Then
                With result
                    .CurrentPage = CurrentPage
                    .NextPage = CurrentPage + 1
                    .ItemsPerPage = 50
                    .FromWebsite = FromWebSite
                End With
            End If
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' isPlayList, as left after getYouTubeChannelID returns, chooses between the playlist feed and
    ''' the user's uploads feed. In the format strings startIndex fills {0} and the id fills {1}. A
    ''' fetch failure beginning with "Exception:" comes back in ErrorMessage. An empty id or any
    ''' exception returns Nothing, and so does a failed parse, because ParseYouTubeDataXML returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function getYouTubeChannelVideos(ByVal url As String, Optional ByVal startIndex As Integer = 1) As SearchInfo
        Try
            Dim isPlayList As Boolean = False
            Dim channelID As String = GarvoVia.getYouTubeChannelID(url, isPlayList)

            If Not channelID = "" Then
                Dim str_url As String = ""
                If isPlayList Then
                    str_url = String.Format("https://gdata.youtube.com/feeds/api/playlists/{1}?max-results=50&start-index={0}&v=2&safeSearch=none", startIndex, channelID)
                Else
                    str_url = String.Format("http://gdata.youtube.com/feeds/api/users/{1}/uploads?max-results=50&start-index={0}", startIndex, channelID)
                End If
                Dim html As String = GetHtmlFromCache(str_url)
                Dim result As New SearchInfo
                If html.StartsWith("Exception:") Then
                    result.ErrorMessage = html
                Else
                    result = ParseYouTubeDataXML(html)
                End If
                Return result
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Progress event. It is raised once with index 0 before any lookup when the page yielded a
    ''' title and at least one match, then once per video with a 1-based index.
    ''' </summary>
    Public Shared Event onVevoPlaylistGetting(ByVal title As String, ByVal totalCount As Integer, ByVal currentIndex As Integer)
    ''' <summary>
    ''' Stop request flag shared across all calls. getVevoPlaylistVideos clears it at its start and
    ''' checks it before each video.
    ''' </summary>
    Private Shared _stoppedGettingVevoPlaylistVideos As Boolean = False
    ''' <summary>
    ''' Sets the shared flag that getVevoPlaylistVideos clears at the start of each run and reads
    ''' before each video, so the run ends at the next video.
    ''' </summary>
    Public Shared Sub getVevoPlaylistVideosStop()
        _stoppedGettingVevoPlaylistVideos = True
        Return
    End Sub
    ''' <summary>
    ''' Collects every line of the page matching og:video, takes the first URL from each, and asks
    ''' getJsonInformation for its title, duration, artist and genres. TotalResults counts the
    ''' matched lines, but Entrys holds only videos whose lookup returned True, so it can be
    ''' shorter. Because the stop flag is cleared on entry, a stop request made before this call
    ''' starts has no effect.
    ''' </summary>
    Public Shared Function getVevoPlaylistVideos(ByVal url As String) As SearchInfo
        _stoppedGettingVevoPlaylistVideos = False
        Try
            'get all videos url from html 
            Dim html As String = GetHtmlFromCache(url)
            Dim result As New SearchInfo
            If html.StartsWith("Exception:") Then
                result.ErrorMessage = html
                Return result
            End If
            Dim videoUrlAndDurations As ArrayList = regGetAll(html, "og:video.*")
            result.TotalResults = videoUrlAndDurations.Count
            ' AuthorName holds the page title returned by getTitle; the progress events report it
            ' as the playlist title.
            result.AuthorName = getTitle(html)
            If result.TotalResults > 0 AndAlso result.AuthorName <> "" Then
                RaiseEvent onVevoPlaylistGetting(result.AuthorName, CInt(result.TotalResults), 0)
            End If
            Dim i As Integer = 0
            Dim k As Integer = 1
            For Each str As String In videoUrlAndDurations
                ' Checked before each video, so a stop request lets the lookup already in progress
                ' finish and then ends the loop.
                If _stoppedGettingVevoPlaylistVideos Then Exit For
                RaiseEvent onVevoPlaylistGetting(result.AuthorName, CInt(result.TotalResults), k)
                Dim videoUrl As String = getUrl(str)
                Dim titile As String = ""
                Dim duration As String = ""
                Dim artistName As String = ""
                Dim genres As String = ""
                ' i counts stored entries and k counts attempts, so the event index advances even
                ' for failed lookups. With three matches where the second fails, the events carry
                ' 0, 1, 2 and 3, and Entrys has two items.
                If vevo.getJsonInformation(videoUrl, titile, duration, artistName, genres) Then
                    With result
                        ReDim Preserve .Entrys(i)

                    End With
                    result.Entrys(i) = New SearchInfo.VideoEntry()
                    With result.Entrys(i)
                        .Title = titile
                        .Duration = duration
                        .ArtistName = artistName
                        .Genres = genres
                        .Link = videoUrl
                    End With
                    i = i + 1
                End If
                k = k + 1
            Next
            Return result
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Gets the page through the cache in the info type, extracts the playlist XML from it, and
    ''' reports a failure beginning with "Exception:" through ErrorMessage. An XML load error is
    ''' reported the same way, with the exception message. After loading there is no Try, so a
    ''' missing /flash/video element, or a missing clips, publisher, title or duration attribute,
    ''' raises to the caller.
    ''' </summary>
    Public Shared Function getSafariBooksOnlinePlaylistVideos(ByVal url As String) As SearchInfo
        Dim xmlData As String = safaribooksonline.info.getHtmlFromHashTable(url)
        xmlData = safaribooksonline.info.getVideoUrlFromHtml(xmlData)
        Dim result As New SearchInfo
        If xmlData.StartsWith("Exception:") Then
            result.ErrorMessage = xmlData
            Return result
        End If
        Dim xmlDoc As XmlDocument = Nothing
        Try
            xmlDoc = New XmlDocument
            xmlDoc.Load(GetStreamFromString(xmlData))
        Catch ex As Exception
            result.ErrorMessage = "Exception:" & ex.Message
            Return result
        End Try

        Dim xmlnodVideo As XmlNode = xmlDoc.SelectSingleNode("/flash/video")
        ' The total comes from the clips attribute as declared by the document, not from the
        ' number of clip elements counted below.
        result.TotalResults = xmlnodVideo.Attributes("clips").Value.Trim()
        result.AuthorName = xmlnodVideo.Attributes("publisher").Value.Trim()
        result.FeedTitle = xmlnodVideo.Attributes("title").Value.Trim()

        Dim xmlnodClips As XmlNodeList = xmlnodVideo.SelectNodes("clip")
        Dim i = 0
        For Each xmlnodclip As XmlNode In xmlnodClips
            With result
                ReDim Preserve .Entrys(i)

            End With
            result.Entrys(i) = New SearchInfo.VideoEntry()
            With result.Entrys(i)
                If Not xmlnodclip.Attributes("title") Is Nothing Then
                    .Title = String.Format("{0} - safaribooksonline", RemoveInvalidChars(xmlnodclip.Attributes("title").Value.Trim()))
                Else
                    ' A clip without a title gets a name generated from the current time, so the
                    ' entry still has a title.
                    .Title = String.Format("{0} - safaribooksonline", GetAutoNameFromTime(False))
                End If

                .Duration = xmlnodclip.Attributes("duration").Value.Trim()
                If Not xmlnodclip.Attributes("width") Is Nothing AndAlso Not xmlnodclip.Attributes("height") Is Nothing Then
                    Dim width As String = xmlnodclip.Attributes("width").Value.Trim()
                    Dim height As String = xmlnodclip.Attributes("height").Value.Trim()
                    .Resolution = String.Format("{0}x{1}", width, height)
                End If
                ' A clipid such as "abc/lesson3" sets Lesson to "lesson3". A clipid without a
                ' slash leaves Lesson unset.
                If Not xmlnodclip.Attributes("clipid") Is Nothing Then
                    Dim clipid As String = xmlnodclip.Attributes("clipid").Value.Trim()
                    If Not clipid = "" AndAlso clipid.Contains("/") Then
                        clipid = clipid.Substring(clipid.IndexOf("/") + 1)
                        .Lesson = clipid
                    End If
                End If
                ' A stream at exactly 900000 bps wins at once and ends the loop; otherwise the
                ' highest numeric bitrate seen wins. Streams at 300000, 600000 and 1200000 choose
                ' 1200000, while 300000, 900000 and 1200000 stop at 900000. Streams with a missing
                ' or non-numeric bitrate are ignored.
                Dim xmlnodStreams As XmlNodeList = xmlnodclip.SelectNodes("stream")
                Dim defaultBitRate As Integer = 0
                Dim videoUrl As String = ""
                If Not xmlnodStreams Is Nothing Then
                    For Each xmlNodStream As XmlNode In xmlnodStreams
                        Dim bitrate As String = ""
                        Dim videoUrl2 As String = ""
                        If Not xmlNodStream.Attributes("url") Is Nothing Then
                            videoUrl2 = xmlNodStream.Attributes("url").Value
                        End If
                        If Not xmlNodStream.Attributes("bitrate") Is Nothing Then
                            bitrate = xmlNodStream.Attributes("bitrate").Value
                            If IsNumeric(bitrate) Then
                                If CDbl(bitrate) = 900000 Then
                                    videoUrl = videoUrl2
                                    Exit For
                                ElseIf CDbl(bitrate) > defaultBitRate Then
                                    videoUrl = videoUrl2
                                    defaultBitRate = CInt(bitrate)
                                End If
                            End If
                        End If


                    Next
                End If
                ' Pipe characters are trimmed from both ends of the chosen stream URL. When no
                ' stream qualified, Link is empty.
                .Link = videoUrl.Trim("|")
            End With

            i = i + 1
        Next
        Return result
    End Function
    ''' <summary>
    ''' Reads a course description in JSON and flattens its chapters into one entry per video,
    ''' titled "chapter - video". Each entry gets all its formats, the format chosen by
    ''' getPreferredFormat, and a player link. The formats are also stored through
    ''' addVideoFormatsIntoHashTable under that link. A fetch failure beginning with "Exception:"
    ''' goes to ErrorMessage; invalid JSON or a missing key raises to the caller, since there is no
    ''' Try.
    ''' </summary>
    Public Shared Function getLyndaOnlinePlaylistVideos(ByVal url As String) As SearchInfo
        Dim html As String = lynda.info.getHtmlFromHashTable(url)
        Dim currentVideoID As String = lynda.info.getVideoIDfromCourseUrl(url)
        Dim result As New SearchInfo
        If html.StartsWith("Exception:") Then
            result.ErrorMessage = html
            Return result
        End If
        Dim lyndaOnline As JObject = JObject.Parse(html)
        Dim courseDuration As String = lyndaOnline.Item("DurationInSeconds").ToString()
        Dim courseTitle As String = lyndaOnline.Item("Title").ToString()
        Dim courseId As String = lyndaOnline.Item("ID").ToString()
        Dim str_Duration As String = ""
        ' When the course duration is numeric, it is formatted and appended to the title in
        ' parentheses, and the same text is kept in LyndaCuroseDuration; otherwise both are left
        ' without a duration.
        If Not courseDuration = "" AndAlso IsNumeric(courseDuration) Then
            str_Duration = FormatTimeFromSecondsToHHMMSS(CDbl(courseDuration), False)
            courseTitle = String.Format("{0} ({1})", courseTitle, str_Duration)
        End If
        result.FeedTitle = courseTitle
        result.LyndaCuroseDuration = str_Duration
        Dim Chapters As JArray = lyndaOnline.Item("Chapters")
        Dim i As Integer = 0

        For Each jchapter As JObject In Chapters
            Dim chapterID As String = jchapter.Item("ID").ToString()
            Dim chapterTitle As String = RemoveInvalidChars(jchapter.Item("Title").ToString())

            Dim Videos As JArray = jchapter.Item("Videos")

            For Each jvideo As JObject In Videos
                With result
                    ReDim Preserve .Entrys(i)
                End With
                result.Entrys(i) = New SearchInfo.VideoEntry()

                Dim IsFree As String = jvideo.Item("HasAccess").ToString()
                Dim videoID As String = jvideo.Item("ID").ToString()
                Dim title As String = String.Format("{0} - {1}", chapterTitle, RemoveInvalidChars(jvideo.Item("Title").ToString()))

                Dim publishedDate As String = jvideo.Item("DateReleasedUtc").ToString()
                Dim vurl As String = String.Format("http://www.lynda.com{0}", jvideo.Item("CourseURLs").Item("www.lynda.com"))
                Dim seconds As String = jvideo.Item("DurationInSeconds").ToString()
                Dim duration As String = ""
                If Not seconds = "" AndAlso IsNumeric(seconds) Then
                    duration = FormatTimeFromSecondsToHHMMSS(CDbl(seconds), False)
                End If

                Dim Formats As JArray = jvideo.Item("Formats")
                Dim fmtstr As String = ""
                Dim j As Integer = 0
                Dim videoFormats As SearchInfo.LyndaVideoFormat() = Nothing
                ' A format missing any required key is skipped without advancing j, so the array
                ' stays dense. A video with no readable formats passes Nothing to
                ' getPreferredFormat.
                For Each jvFmt As JObject In Formats
                    Try

                        ReDim Preserve videoFormats(j)

                        videoFormats(j) = New SearchInfo.LyndaVideoFormat()
                        With videoFormats(j)
                            .FileSize = jvFmt.Item("FileSize").ToString()
                            .Width = jvFmt.Item("Width").ToString()
                            .Height = jvFmt.Item("Height").ToString()
                            .Extension = jvFmt.Item("Extension").ToString()
                            .FileUrl = jvFmt.Item("Url").ToString()
                            .Resolution = jvFmt.Item("Resolution").ToString()
                        End With
                        j = j + 1
                    Catch ex As Exception
                    End Try
                Next
                Dim preferredVideoInfo As VideoInfo = Nothing
                ' The chosen format supplies resolution and size. Its FileSize goes through CDbl,
                ' so a non-numeric size raises to the caller.
                Dim vurilItem As SearchInfo.LyndaVideoFormat = lynda.info.getPreferredFormat(videoFormats, False, preferredVideoInfo)
                With result.Entrys(i)
                    .Title = title
                    .Link = String.Format("http://www.lynda.com/home/Player.aspx?lpk4={0}&courseID={1}", videoID, courseId)
                    .LyndaVideoFormats = videoFormats
                    .Duration = duration
                    Dim vurl2 As String = ""
                    If Not vurilItem Is Nothing Then
                        .Resolution = String.Format("{0}x{1}", vurilItem.Width, vurilItem.Height)
                        .FileSize = FormatSizeFromByte(CDbl(vurilItem.FileSize), 2)
                        vurl2 = vurilItem.FileUrl
                    End If
                    .Pubdate = publishedDate
                    ' isCurrentVideo is set only when the course URL named a video; otherwise
                    ' every entry keeps its default value.
                    If Not currentVideoID = "" Then
                        If currentVideoID = videoID Then
                            .isCurrentVideo = True
                        Else
                            .isCurrentVideo = False
                        End If
                    End If
                    ' HasAccess is a JSON boolean, and its ToString gives "True", so it is
                    ' lowercased before comparing. A login is not needed when the chosen format
                    ' has a URL or access is granted.
                    If Not vurl2 = "" Or IsFree.ToLower() = "true" Then
                        .NeedLogin = False
                    Else
                        .NeedLogin = True
                    End If
                    lynda.info.addVideoFormatsIntoHashTable(.Link, videoFormats)

                End With
                i = i + 1
            Next
        Next
        ' The total counts videos across all chapters, not chapters.
        result.TotalResults = i
        Return result
    End Function
    ''' <summary>
    ''' Fetches the page directly with EasyHttp.Send, outside the cache, and finds the first quoted
    ''' path that starts with the ContentSet prefix. It then fetches that JSON list and turns its
    ''' items into entries. A page without the path returns Nothing. There is no Try, so a failed
    ''' second fetch or a body that is not JSON raises to the caller.
    ''' </summary>
    Public Shared Function getRaiTVPlaylistVideos(ByVal url As String) As SearchInfo
        Dim html As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
        Dim videoMp4A As String = ""
        'get file name where the playlist saved
        Dim videoM3u8Url As String = ""
        Dim Cursounid As String = regGet(html, """/dl/RaiTV/ondemand/ContentSet.*?""").Replace("""", "").Trim()

        If Not Cursounid = "" Then
            Dim i As Integer = 0
            Dim result As New SearchInfo
            Dim url2 As String = String.Format("http://www.rai.tv{0}", Cursounid)
            Dim html2 As String = EasyHttp.Send(url2, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            Dim jsonData As JObject = JObject.Parse(html2)
            result.FeedTitle = jsonData.Item("name").ToString()
            Dim list As JArray = jsonData.Item("list")
            For Each jItem As JObject In list
                With result
                    ' The slot is allocated before the item is known to be usable. Since i
                    ' advances only for kept items, the next item reuses the slot of a skipped
                    ' one.
                    ReDim Preserve .Entrys(i)
                End With
                result.Entrys(i) = New SearchInfo.VideoEntry()
                Dim videoTitle As String = RemoveInvalidChars(jItem.Item("name").ToString())
                Dim videoLink As String = ""
                ' An h264 link is preferred and m3u8 is the fallback; the urlType suffix records
                ' which kind the link is.
                If Not jItem.Item("h264") Is Nothing Then
                    videoLink = jItem.Item("h264").ToString() & "&urlType=h264"
                End If
                If videoLink = "" AndAlso Not jItem.Item("m3u8") Is Nothing Then
                    videoLink = jItem.Item("m3u8").ToString() & "&urlType=m3u8"
                End If

                Dim VideoWebPage As String = ""
                Dim Duration As String = ""
                Dim Pubdate As String = ""
                Dim AuthorName As String = ""
                If Not jItem.Item("weblink") Is Nothing Then
                    VideoWebPage = jItem.Item("weblink").ToString()
                End If
                If Not jItem.Item("length") Is Nothing Then
                    Duration = jItem.Item("length").ToString()
                End If
                If Not jItem.Item("date") Is Nothing Then
                    Pubdate = jItem.Item("date").ToString()
                End If

                If Not jItem.Item("author") Is Nothing Then
                    AuthorName = jItem.Item("author").ToString()
                End If
                ' When there is no author, or it is empty, the from field is used as the author
                ' name.
                If AuthorName = "" Then
                    If Not jItem.Item("from") Is Nothing Then
                        AuthorName = jItem.Item("from").ToString()
                    End If
                End If

                ' Only items with both a web page and a playable link are filled in and counted.
                If Not VideoWebPage = "" AndAlso Not videoLink = "" Then
                    With result.Entrys(i)
                        .Title = videoTitle
                        ' The link is the web page plus a CONTENT parameter holding Base64 of
                        ' "Base64(link),Base64(title)". Encoding the two parts first keeps any
                        ' comma inside the link or title from clashing with the comma that
                        ' separates them.
                        .Link = String.Format("{0}&CONTENT={1}", VideoWebPage, Base64.Encoder(String.Format("{0},{1}", Base64.Encoder(videoLink), Base64.Encoder(videoTitle))))
                        .Duration = Duration
                        .AuthorName = AuthorName
                        .Pubdate = Pubdate
                    End With
                    i = i + 1
                End If
            Next
            ' The total counts only the kept items, so it can be smaller than the number of items
            ' in the list.
            result.TotalResults = i
            Return result
        Else
            Return Nothing
        End If
    End Function
End Class
