' Stand-in for YouTube's data feeds and subtitles: the video search, a user's uploads and a
' playlist (Atom feeds at gdata.youtube.com, over https too) list the catalogue's songs that are
' on YouTube as videos;
' the subtitle list (video.google.com/timedtext) and each subtitle (youtube.com/api/timedtext,
' SRT) are made from the video id.
Imports System.Security
Imports System.Web

Public Module YouTubeVideos
    ''' <summary>The video id of a song on YouTube ("sng" and eight digits); its watch page is YouTubeSite's.</summary>
    Public Function VideoId(ByVal song As Song) As String
        Return String.Format("sng{0:D8}", song.Id)
    End Function

    ''' <summary>The song of a video id, or Nothing.</summary>
    Public Function SongOf(ByVal id As String) As Song
        If id Is Nothing OrElse Not id.StartsWith("sng") Then Return Nothing
        Return Catalogue.Find(CInt(Val(id.Substring(3))))
    End Function

    ''' <summary>Lower-case words run together: "Anna Vale" gives "annavale".</summary>
    Public Function Slug(ByVal text As String) As String
        Return String.Join("", Catalogue.Words(text))
    End Function
End Module

''' <summary>
''' gdata.youtube.com, of the songs listed on YouTube: /feeds/api/videos?q= (those that match q),
''' /feeds/api/users/USER/uploads (the songs of the artist whose name run together is USER) and
''' /feeds/api/playlists/PLALBUM (the songs of the album), each paged by start-index and
''' max-results.
''' </summary>
Public Class YouTubeFeedSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"gdata.youtube.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim parts As String() = request.Path.Trim("/"c).Split("/"c)
        If parts.Length < 3 OrElse parts(0) <> "feeds" OrElse parts(1) <> "api" Then Return Nothing
        Dim listed As IEnumerable(Of Song) = Catalogue.Songs.Where(Function(s) s.Sites.Contains("youtube"))
        Dim songs As Song()
        Dim title As String
        Dim author As String = "YouTube"
        If parts.Length = 3 AndAlso parts(2) = "videos" Then
            songs = Catalogue.Search(If(request.Query("q"), ""), "youtube")
            title = "YouTube Videos matching query: " & request.Query("q")
        ElseIf parts.Length = 5 AndAlso parts(2) = "users" AndAlso parts(4) = "uploads" Then
            songs = listed.Where(Function(s) Slug(s.Artist) = parts(3).ToLowerInvariant()).ToArray()
            If songs.Length = 0 Then Return Response.NotFound()
            author = songs(0).Artist
            title = "Uploads by " & parts(3)
        ElseIf parts.Length = 4 AndAlso parts(2) = "playlists" Then
            songs = listed.Where(Function(s) "pl" & Slug(s.Album) = parts(3).ToLowerInvariant()).ToArray()
            If songs.Length = 0 Then Return Response.NotFound()
            author = songs(0).Artist
            title = songs(0).Album
        Else
            Return Nothing
        End If
        Dim start As Integer = Math.Max(1, CInt(Val(If(request.Query("start-index"), "1"))))
        Dim max As Integer = CInt(Val(If(request.Query("max-results"), "25")))
        Dim feed As New StringBuilder()
        feed.Append("<?xml version='1.0' encoding='UTF-8'?>" & vbLf & "<feed xmlns='http://www.w3.org/2005/Atom' xmlns:openSearch='http://a9.com/-/spec/opensearchrss/1.0/' " &
            "xmlns:media='http://search.yahoo.com/mrss/' xmlns:yt='http://gdata.youtube.com/schemas/2007' xmlns:gd='http://schemas.google.com/g/2005'>" & vbLf)
        feed.AppendFormat("<id>tag:youtube.com,2008:{0}</id><title>{1}</title><author><name>{2}</name></author>" & vbLf, String.Join(":", parts.Skip(2)), Xml(title), Xml(author))
        feed.AppendFormat("<link rel='self' href='{0}'/>" & vbLf, Xml(request.Url.AbsoluteUri))
        If start - 1 + max < songs.Length Then
            feed.AppendFormat("<link rel='next' href='{0}'/>" & vbLf, Xml(request.Url.AbsoluteUri.Replace("start-index=" & request.Query("start-index"), "start-index=" & (start + max))))
        End If
        feed.AppendFormat("<openSearch:totalResults>{0}</openSearch:totalResults><openSearch:startIndex>{1}</openSearch:startIndex><openSearch:itemsPerPage>{2}</openSearch:itemsPerPage>" & vbLf, songs.Length, start, max)
        For Each song As Song In songs.Skip(start - 1).Take(max)
            Dim id As String = VideoId(song)
            feed.AppendFormat("<entry><id>tag:youtube.com,2008:video:{0}</id><published>{1:yyyy-MM-dd}T12:00:00.000Z</published><title>{2}</title>" & vbLf, id, New Date(2013, 1, 1).AddDays(song.Id * 9), Xml(song.FullTitle))
            feed.AppendFormat("<media:group><media:category label='Music' scheme='http://gdata.youtube.com/schemas/2007/categories.cat'>Music</media:category>" &
                "<media:description type='plain'>From the album {0}</media:description><media:thumbnail url='http://i.ytimg.com/vi/{1}/default.jpg' height='90' width='120' yt:name='default'/>" &
                "<yt:duration seconds='{2}'/><yt:videoid>{1}</yt:videoid><yt:aspectRatio>widescreen</yt:aspectRatio></media:group>" & vbLf, Xml(song.Album), id, song.Seconds)
            feed.AppendFormat("<gd:rating average='4.{0}' max='5' min='1' numRaters='{1}' rel='http://schemas.google.com/g/2005#overall'/><yt:statistics favoriteCount='{0}' viewCount='{2}'/>" &
                "<yt:rating numDislikes='{0}' numLikes='{1}'/></entry>" & vbLf, song.Id, song.Id * 11, song.Id * 1234)
        Next
        feed.Append("</feed>")
        Return Response.Text(feed.ToString(), "application/atom+xml; charset=UTF-8")
    End Function

    Private Shared Function Xml(ByVal text As String) As String
        Return SecurityElement.Escape(text)
    End Function
End Class

''' <summary>
''' Subtitles: video.google.com/timedtext?type=list&amp;v=ID lists an English and a German track of
''' every video; www.youtube.com/api/timedtext?lang=&amp;v=&amp;fmt=srt gives a track as SRT: the
''' video's title, then what plays, in the track's language.
''' </summary>
Public Class YouTubeSubtitleSite
    Inherits Site

    Private Shared ReadOnly languages As String(,) = {{"en", "English", "English", "[Music]"}, {"de", "Deutsch", "German", "[Musik]"}}

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"video.google.com", "youtube.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim id As String = request.Query("v")
        If String.IsNullOrEmpty(id) Then Return Nothing
        If request.Host = "video.google.com" AndAlso request.Path = "/timedtext" AndAlso request.Query("type") = "list" Then
            Dim list As New StringBuilder("<?xml version=""1.0"" encoding=""utf-8"" ?><transcript_list docid=""" & (CUInt(id.GetHashCode() And &H7FFFFFFF)) & """>")
            For i As Integer = 0 To languages.GetLength(0) - 1
                list.AppendFormat("<track id=""{0}"" name="""" lang_code=""{1}"" lang_original=""{2}"" lang_translated=""{3}""/>", i, languages(i, 0), languages(i, 1), languages(i, 2))
            Next
            Return Response.Text(list.Append("</transcript_list>").ToString(), "text/xml; charset=utf-8")
        End If
        If request.Path <> "/api/timedtext" OrElse request.Query("fmt") <> "srt" Then Return Nothing
        For i As Integer = 0 To languages.GetLength(0) - 1
            If languages(i, 0) = request.Query("lang") Then
                Dim song As Song = SongOf(id)
                Dim title As String = If(song Is Nothing, VideoPages.Title(id), song.FullTitle)
                Dim seconds As Integer = If(song Is Nothing, 2, song.Seconds)
                Return Response.Text(String.Format("1" & vbCrLf & "00:00:00,000 --> 00:00:01,000" & vbCrLf & "{0}" & vbCrLf & vbCrLf &
                    "2" & vbCrLf & "00:00:01,000 --> 00:00:{1:00},000" & vbCrLf & "{2}" & vbCrLf, title, seconds, languages(i, 3)), "text/plain; charset=utf-8")
            End If
        Next
        Return Response.NotFound()
    End Function
End Class
