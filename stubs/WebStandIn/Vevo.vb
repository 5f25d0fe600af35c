' Stand-in for Vevo: the video service that describes a video by its ISRC code (title, length,
' artist, picture and renditions), the renditions' clips, and playlist pages that name their
' videos. The videos are the catalogue's songs: ISRC "STANDIN" and the song's number in five digits.

''' <summary>
''' videoplayer.vevo.com/VideoService/AuthenticateVideo?isrc=CODE answers the video's JSON
''' (isApproved false for a code of no song); www.vevo.com/watch/playlist/WORDS lists, as og:video
''' addresses, the songs that match the words; media.vevo.com/h264/SIZE/CODE.mp4 is a clip.
''' </summary>
Public Class VevoSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"vevo.com"}
        End Get
    End Property

    ''' <summary>The address of the song's video page.</summary>
    Public Shared Function WatchUrl(ByVal song As Song) As String
        Return String.Format("http://www.vevo.com/watch/{0}/{1}/STANDIN{2:D5}", String.Join("-", Catalogue.Words(song.Artist)), String.Join("-", Catalogue.Words(song.Title)), song.Id)
    End Function

    Public Overrides Function Answer(ByVal request As Request) As Response
        If request.Path.StartsWith("/h264/") Then Return VideoPages.Clip("mp4")
        If request.Path.StartsWith("/thumb/") Then Return VideoPages.Thumbnail(request.Path)
        If request.Path.StartsWith("/watch/playlist/") Then
            Dim words As String = request.Path.Substring(16).Replace("-", " ")
            Dim found As Song() = Catalogue.Search(words)
            If found.Length = 0 Then Return Response.NotFound()
            Return Response.Text("<html><head><title>" & Web.HttpUtility.HtmlEncode(words) & " - playlist</title>" & vbLf &
                String.Join(vbLf, found.Select(Function(s) "<meta property=""og:video"" content=""" & WatchUrl(s) & """ />")) & vbLf & "</head><body></body></html>")
        End If
        If request.Path <> "/VideoService/AuthenticateVideo" Then Return Nothing
        Dim code As String = If(request.Query("isrc"), "")
        Dim song As Song = If(code.StartsWith("STANDIN"), Catalogue.Find(CInt(Val(code.Substring(7)))), Nothing)
        If song Is Nothing Then
            Return Response.Text("{""isApproved"":false,""statusMessage"":""Video not found"",""countryCode"":""US""}", "application/json")
        End If
        Dim renditions As String = String.Join("", {"High|1280x720|1280", "Med|640x360|640", "Low|320x180|320"}.Select(Function(r) String.Format(
            "<rendition name=""{0}"" url=""http://media.vevo.com/h264/{1}/{3}.mp4"" frameWidth=""{2}""/>", r.Split("|"c)(0), r.Split("|"c)(1), r.Split("|"c)(2), code)))
        Dim video As New Newtonsoft.Json.Linq.JObject From {
            {"title", song.Title}, {"duration", song.Seconds}, {"imageUrl", "http://img.cache.vevo.com/thumb/" & code & ".jpg"},
            {"mainArtists", New Newtonsoft.Json.Linq.JArray(New Newtonsoft.Json.Linq.JObject From {{"artistName", song.Artist}})},
            {"videoVersions", New Newtonsoft.Json.Linq.JArray(New Newtonsoft.Json.Linq.JObject From {{"sourceType", 2}, {"data", "<renditions>" & renditions & "</renditions>"}})}}
        Return Response.Text(New Newtonsoft.Json.Linq.JObject From {{"isApproved", True}, {"statusCode", 0}, {"video", video}}.ToString(), "application/json")
    End Function
End Class
