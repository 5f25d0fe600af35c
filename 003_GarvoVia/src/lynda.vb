''' <summary>
''' Resolves Lynda tutorial and course URLs into a video URL, title and image in a VideoInfo. The
''' nested info class maps page URLs to player-data endpoints, parses the returned HTML or XML and
''' ranks format lists. It also keeps two shared Hashtables, one of page HTML per URL and one of
''' format lists per video URL. getInfo first tries a cached format list, then fetches the player
''' content. When no video URL can be parsed, it raises needLogin and then reads the HTML cache for
''' that URL, so a handler can supply the page through addHashTable.
''' </summary>
Public Class lynda

    ''' <summary>
    ''' getInfo reads the HTML cache right after raising this, so a handler that calls addHashTable
    ''' for the same url before returning supplies the page that gets parsed.
    ''' </summary>
    Public Shared Event needLogin(ByVal url As String)

    Public Class info

        Public Shared ReadOnly Property exampleUrl() As String
            Get
                ' Two sample forms joined by line breaks: the lpk4 player URL and the course page
                ' URL.
                Return "http://www.lynda.com/home/Player.aspx?lpk4=104696" & vbCrLf & "Or" & vbCrLf & "http://www.lynda.com/JavaScript-tutorials/Foundations-of-Programming-Fundamentals/83603-2.html"
            End Get

        End Property

        Public Shared Property loginUrl() As String = "http://www.lynda.com/user/login/modal"

        Public Shared ReadOnly Property loginWindowSize() As Size
            Get
                Return New Size(840, 400)
            End Get
        End Property

        Public Shared Property loggedinSuccessFlag() As String = "logout.aspx|ChangeContactInfo.aspx"

        ''' <summary>
        ''' Returns the second of exactly two 3-10 digit runs in the path. .../86489/105296-4.html
        ''' gives 105296, while .../83603-2.html has one run and gives "". Any other count, or a URL
        ''' that Uri rejects, also gives "".
        ''' </summary>
        Public Shared Function getVideoIDfromCourseUrl(ByVal courseURL As String) As String
            Try
                Dim uri As New System.Uri(courseURL)
                Dim spath As String = uri.AbsolutePath
                Dim hs As ArrayList = Tools.regGetAll(spath, "\d{3,10}")
                If hs.Count = 2 Then Return hs(1).ToString
            Catch ex As Exception
            End Try


            Return ""
        End Function

        ''' <summary>
        ''' Channel URLs map to the course ajax player endpoint, and others map to GetPlayerXML with
        ''' an lpk4 id. The result is "" when no id is found or anything throws.
        ''' </summary>
        Public Shared Function getContentUrlFromUrl(ByVal url As String)
            'http://www.lynda.com/home/Player.aspx?lpk4=104696
            'http://www.lynda.com/Sitecore-6-tutorials/Sitecore-8-0-Essential-Training-New-Dashboard/181091/458426-4.html   'ipad
            'http://www.lynda.com/Sitecore-6-tutorials/90165-2.html

            'title: http://www.lynda.com/Premiere-Pro-tutorials/Premiere-Pro-CS6-Beyond-Basics/86489/105296-4.html
            'id:105296
            'url: http://www.lynda.com/home/Player.aspx?lpk4=105296
            Try
                If GarvoVia.isVideoChannelUrl(url) Then
                    ' The first "/" followed by 3-10 digits gives the course id, e.g.
                    ' .../Foundations-of-Programming-Fundamentals/83603-2.html gives 83603.
                    Dim _courseId As String = Tools.regGet(Tools.regGet(url, "/\d{3,10}"), "\d+")  '7244
                    ' The date and time parts are joined without zero padding, so hour 2, minute
                    ' 5, second 9 append "259".
                    If _courseId <> "" Then Return String.Format("http://www.lynda.com/ajax/player?courseId={0}&type=course&_={1}", _courseId, String.Format("{0}{1}{2}{3}{4}{5}", Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, Now.Second))
                Else
                    ' With lpk4 in the URL, the run regGet finds is used. Otherwise the last 4-10
                    ' digit run wins, so .../86489/105296-4.html yields 105296 rather than 86489.
                    Dim pID As String = Tools.regGet(url, "\d{4,10}")
                    If Not url.Contains("lpk4") Then
                        Dim allids As ArrayList = Tools.regGetAll(url, "\d{4,10}")
                        If allids.Count >= 1 Then pID = allids(allids.Count - 1)
                    End If
                    If pID <> "" Then
                        Dim sp As String = "http://www.lynda.com/home/GetPlayerXML.aspx?lpk4=" & pID
                        Return sp
                    End If
                End If
            Catch ex As Exception

            End Try
            Return ""
        End Function
        ''' <summary>
        ''' Returns a video URL or, for channel pages, the CourseFaqs JSON fragment, or the marker
        ''' some_videos_need_to_login_to_download when that fragment exists and the page has
        ''' "HasAccess":false. Without webpageUrl, the text is parsed as player XML: the &lt;flv&gt;
        ''' value first, then any http...file... text.
        ''' </summary>
        Public Shared Function getVideoUrlFromHtml(ByVal html As String, Optional ByVal webpageUrl As String = "") As String
            If html = "" Then Return ""
            Dim reVal As String = ""
            Try
                If webpageUrl <> "" Then
                    If GarvoVia.isVideoChannelUrl(webpageUrl) Then
                        reVal = Tools.regGet(html, "{""CourseFaqs"".*?}")
                        If reVal <> "" Then
                            Dim rex As String = Tools.regGet(html, """HasAccess"":false")
                            If rex <> "" Then
                                Return "some_videos_need_to_login_to_download"
                            End If
                        End If
                        Return reVal
                    End If
                End If
                reVal = Tools.getUrl(Tools.regGet(html, "<flv>.*?</flv>"))
                If reVal = "" Then
                    reVal = Tools.getUrl(Tools.regGet(html, "http.*file.*?<"))
                    If reVal <> "" Then
                        ' Only the fallback match is probed with isValideVideoUrl; a rejected URL
                        ' gives "".
                        If EasyHttp.isValideVideoUrl(reVal) Then Return reVal Else Return ""
                    End If
                End If
            Catch ex As Exception
            End Try

            Return reVal
        End Function


        ''' <summary>
        ''' Maps a URL to HTML. The table is created on the first addHashTable, so earlier lookups
        ''' return "".
        ''' </summary>
        Private Shared Property ht() As Hashtable
        Public Shared Property isLoggedIn() As Boolean = False
        Public Shared Sub addHashTable(ByVal url As String, ByVal html As String)
            If ht Is Nothing Then ht = New Hashtable
            ' Removing before Add replaces an existing entry, since Hashtable.Add throws on a
            ' duplicate key.
            If ht.ContainsKey(url) Then ht.Remove(url)
            ht.Add(url, html)
        End Sub
        Public Shared Function getHtmlFromHashTable(ByVal url As String) As String
            If Not ht Is Nothing Then
                If ht.ContainsKey(url) Then Return ht(url)
            End If
            Return ""
        End Function


        ''' <summary>
        ''' Ranks by extension first, then resolution, so an f4v at 240 beats an mp4 at 1080. With
        ''' verifyUrl, entries with an empty FileUrl are skipped. Each other candidate is probed and
        ''' the result is logged to vi when one is given; a failed probe moves on. Resolutions are
        ''' compared as strings. Returns Nothing for null input, no match or an exception.
        ''' </summary>
        Public Shared Function getPreferredFormat(ByVal lyndaFormats() As SearchInfo.LyndaVideoFormat, Optional ByVal verifyUrl As Boolean = False, Optional ByRef vi As VideoInfo = Nothing) As SearchInfo.LyndaVideoFormat
            Try
                Dim type As String() = {"f4v", "mp4", "mov", "wmv", "3gp"}
                Dim res As String() = {"1080", "720", "540", "360", "240"}
                If Not lyndaFormats Is Nothing Then
                    For Each t As String In type
                        For Each r As String In res
                            For Each f As SearchInfo.LyndaVideoFormat In lyndaFormats
                                If f.Extension = t Then
                                    If f.Resolution = r Then
                                        If verifyUrl Then
                                            If f.FileUrl <> "" Then
                                                Dim isOk As Boolean = EasyHttp.isValideVideoUrl(f.FileUrl)
                                                If Not vi Is Nothing Then vi.addLogs(String.Format("check url: {0}=>{1}p {2} *[{3}]*", f.Extension, f.Resolution, f.FileUrl, isOk))

                                                ' Continue For resumes the innermost loop, the one
                                                ' over formats.
                                                If isOk Then Return f Else Continue For
                                            End If
                                        Else
                                            Return f
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    Next
                End If
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        Private Shared Property htUrls() As Hashtable
        ''' <summary>
        ''' Same lazy creation and replace-on-add rule as the HTML cache, keyed by video URL.
        ''' </summary>
        Public Shared Sub addVideoFormatsIntoHashTable(ByVal videoUrl As String, ByVal formats() As SearchInfo.LyndaVideoFormat)
            If htUrls Is Nothing Then htUrls = New Hashtable
            If htUrls.ContainsKey(videoUrl) Then htUrls.Remove(videoUrl)
            htUrls.Add(videoUrl, formats)
        End Sub
        Public Shared Function getVideoFormatsFromHashTable(ByVal videoUrl As String) As SearchInfo.LyndaVideoFormat()
            If Not htUrls Is Nothing Then
                If htUrls.ContainsKey(videoUrl) Then Return htUrls(videoUrl)
            End If
            Return Nothing
        End Function

    End Class

    ''' <summary>
    ''' Sets errInfo to Func.ErrorMsg when no URL is found, or to the exception message if anything
    ''' throws.
    ''' </summary>
    Public Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo

        Try
            Dim html As String
            Dim courseID As String
            Dim lpk4ID As String
            Dim title As String
            Dim imageUrl As String
            Dim videoUrl As String = ""


            '1: check the launched video info.
            Dim lyndaFormats() As SearchInfo.LyndaVideoFormat = lynda.info.getVideoFormatsFromHashTable(url)    'after login, will load video info 
            If Not lyndaFormats Is Nothing Then
                ' Verification is on, so a cached list whose URLs all fail falls through to
                ' fetching the page.
                Dim lyndaFormat As SearchInfo.LyndaVideoFormat = lynda.info.getPreferredFormat(lyndaFormats, True, vi)
                If Not lyndaFormat Is Nothing Then
                    vi.urlVideo = lyndaFormat.FileUrl
                    Return vi
                End If
            End If

            '2 after logged in, get html
            html = ""
            html = EasyHttp.Send(lynda.info.getContentUrlFromUrl(url))
            ' Tested without webpageUrl, so only the <flv> and file patterns count here. If the
            ' handler stores nothing, html becomes "" and the run ends with the generic error.
            If lynda.info.getVideoUrlFromHtml(html) = "" Then
                RaiseEvent needLogin(url)
                html = lynda.info.getHtmlFromHashTable(url)
            End If

            html = html.Replace("&gt;", "").Replace("&lt;/", "")
            courseID = Tools.regGet(url, "courseID=\d+").Replace("courseID=", "").Trim
            lpk4ID = Tools.regGet(url, "lpk4=\d+").Replace("lpk4=", "").Trim
            '3: title
            title = ""
            ' With a courseID and an lpk4ID, the page title gets both appended, e.g. "Intro - 7244
            ' - 104696". With no courseID, the title comes from the SPAN title line, falling back
            ' to the page title.
            If courseID = "" Then 'course tutorial
                title = Tools.RemoveHtmlTags(Tools.regGet(html, "<SPAN class=""t"">title</SPAN>.*").Replace("<SPAN class=""t"">title</SPAN>", ""))
                title = Tools.RemoveInvalidChars(title)
                If title = "" Then title = Tools.getTitle(html)
            Else
                title = Tools.getTitle(html)
                If title <> "" AndAlso courseID <> "" AndAlso lpk4ID <> "" Then title = String.Format("{0} - {1} - {2}", title, courseID, lpk4ID)
            End If
            If title <> "" Then vi.Title = title
            '4: image
            If GarvoVia.ShowImage Then
                ' Any text from http to jpg is tried first, then the URL inside a <screenshot>
                ' element.
                imageUrl = Tools.regGet(html, "http.*?jpg")
                If imageUrl = "" Then imageUrl = Tools.getUrl(Tools.regGet(html, "<screenshot>[\s\S]+?</screenshot>"))
                If imageUrl <> "" Then vi.urlImage = imageUrl : vi.Image = Tools.GetImage(imageUrl)
            End If
            '5: video url
            videoUrl = lynda.info.getVideoUrlFromHtml(html)

            If videoUrl <> "" Then
                vi.urlVideo = Tools.UrlDecode(videoUrl)
                Return vi
            Else
                vi.errInfo = Func.ErrorMsg      '"err: file is removed, or network is busy, or the video is for premium user only, etc..."
            End If


        Catch ex As Exception
            vi.errInfo = "Excepion:" & ex.Message
        End Try

        Return vi
    End Function

End Class
