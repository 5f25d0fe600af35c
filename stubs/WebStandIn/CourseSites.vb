' Stand-in for the sites whose pages list many videos at once: a Safari Books Online video book,
' a lynda.com course and a rai.tv programme. Each list is made from the number or name in the
' address; every video links a clip that the same site serves.
Imports Newtonsoft.Json.Linq
Imports System.Web

''' <summary>
''' my.safaribooksonline.com/ISBN: the book page holds its lessons' flash list (HTML-encoded in the
''' flashtocdiv_content field): three clips, each with streams at three bitrates under /media/.
''' </summary>
Public Class SafariBooksSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"my.safaribooksonline.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim isbn As String = request.Path.Trim("/"c)
        If request.Path.StartsWith("/media/") Then Return VideoPages.Clip("mp4")
        If isbn.Length < 10 OrElse Not isbn.All(AddressOf Char.IsDigit) Then Return Nothing
        Dim flash As New StringBuilder(String.Format("<flash><video clips=""3"" publisher=""Stand-in Press"" title=""Video book {0}"">", isbn))
        For lesson As Integer = 1 To 3
            flash.AppendFormat("<clip title=""Lesson {1}"" duration=""0:0{2}"" width=""640"" height=""360"" clipid=""{0}/{1}"">", isbn, lesson, lesson + 1)
            For Each bitrate As Integer In {400000, 1200000, 900000}
                flash.AppendFormat("<stream url=""http://my.safaribooksonline.com/media/{0}-{1}-{2}.mp4|"" bitrate=""{2}""/>", isbn, lesson, bitrate)
            Next
            flash.Append("</clip>")
        Next
        flash.Append("</video></flash>")
        Return Response.Text(VideoPages.Head("Video book " & isbn, "") & "<body><input type=""hidden"" id=""flashtocdiv_content"" value=""" &
            HttpUtility.HtmlEncode(flash.ToString()) & """ /><a href=""https://ssl.safaribooksonline.com/login"">Sign in</a></body></html>")
    End Function
End Class

''' <summary>
''' www.lynda.com/ajax/player?courseId=ID&amp;type=course: the course's JSON, two chapters of two
''' videos; the first chapter's videos are free and list their files under /media/, the second's
''' need a subscription and list none.
''' </summary>
Public Class LyndaSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"lynda.com"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        If request.Path.StartsWith("/media/") Then Return VideoPages.Clip("mp4")
        Dim course As Integer = CInt(Val(request.Query("courseId")))
        If request.Path <> "/ajax/player" OrElse request.Query("type") <> "course" OrElse course <= 0 Then Return Nothing
        Dim chapters As New JArray()
        Dim total As Integer = 0
        For chapter As Integer = 1 To 2
            Dim videos As New JArray()
            For part As Integer = 1 To 2
                Dim id As Integer = course * 100 + chapter * 10 + part
                total += 60 * chapter + part
                Dim formats As New JArray()
                If chapter = 1 Then
                    For Each height As Integer In {360, 720}
                        formats.Add(New JObject From {{"FileSize", height * 1000}, {"Width", height * 16 \ 9}, {"Height", height}, {"Extension", "mp4"},
                            {"Url", String.Format("http://www.lynda.com/media/{0}-{1}.mp4", id, height)}, {"Resolution", CStr(height)}})
                    Next
                End If
                videos.Add(New JObject From {{"ID", id}, {"Title", "Movie " & chapter & "." & part}, {"HasAccess", chapter = 1}, {"DateReleasedUtc", "2013-06-0" & part & "T00:00:00Z"},
                    {"CourseURLs", New JObject From {{"www.lynda.com", String.Format("/Stand-in-tutorials/Course-{0}/{0}/{1}-4.html", course, id)}}},
                    {"DurationInSeconds", 60 * chapter + part}, {"Formats", formats}})
            Next
            chapters.Add(New JObject From {{"ID", course * 10 + chapter}, {"Title", "Chapter " & chapter}, {"Videos", videos}})
        Next
        Dim json As New JObject From {{"CourseFaqs", New JArray()}, {"ID", course}, {"Title", "Course " & course}, {"DurationInSeconds", total}, {"Chapters", chapters}}
        Return Response.Text(json.ToString(Newtonsoft.Json.Formatting.None), "application/json")
    End Function
End Class

''' <summary>
''' www.rai.tv/dl/replaytv/NAME...: the programme's page names its content set
''' (/dl/RaiTV/ondemand/ContentSet-NAME.html), whose JSON lists three episodes with their h264
''' clips under /media/.
''' </summary>
Public Class RaiTvSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"rai.tv"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim parts As String() = request.Path.Split("/"c)
        If request.Path.StartsWith("/media/") Then Return VideoPages.Clip("mp4")
        If request.Path.StartsWith("/dl/replaytv/") AndAlso parts.Length > 3 AndAlso parts(3) <> "" Then
            Return Response.Text(VideoPages.Head(parts(3), "") & "<body><script>var setId = ""/dl/RaiTV/ondemand/ContentSet-" & parts(3) & ".html"";</script></body></html>")
        End If
        If Not request.Path.StartsWith("/dl/RaiTV/ondemand/ContentSet-") Then Return Nothing
        Dim name As String = IO.Path.GetFileNameWithoutExtension(request.Path).Substring(11)
        Dim episodes As New JArray()
        For n As Integer = 1 To 3
            episodes.Add(New JObject From {{"name", name & " - Puntata " & n}, {"h264", String.Format("http://www.rai.tv/media/{0}-{1}.mp4", name, n)},
                {"weblink", String.Format("http://www.rai.tv/dl/RaiTV/programmi/media/ContentItem-{0}-{1}.html", name, n)},
                {"length", "00:00:0" & n}, {"date", "0" & n & "/06/2013"}, {"from", "Rai 1"}})
        Next
        Return Response.Text(New JObject From {{"name", name}, {"list", episodes}}.ToString(), "application/json")
    End Function
End Class
