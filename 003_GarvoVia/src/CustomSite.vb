' Per-site extractors that turn a video page URL into a VideoInfo holding a title, an optional
' thumbnail and a downloadable video address, or an error text in errInfo. Each GetInfo fetches
' the page with EasyHttp.Send, rejects empty or "Exception"-prefixed replies, then pulls markers
' out of the HTML by pattern or substring. Several extractors follow up with a second request to a
' JSON or XML endpoint that names the actual stream. Thumbnails are loaded only when
' GarvoVia.ShowImage is set, and two extractors fill the title only when from equals
' FromType.Download. Exceptions raised inside each Try become an errInfo message instead of
' reaching the caller.
Imports System.Xml
Imports System.Web
Imports System.IO
Imports Newtonsoft.Json.Linq
Public Class videobash_com
    Public Shared Function getInfo(url As String) As VideoInfo
        Dim vInfo As New VideoInfo
        Try
            Dim u As String
            u = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            ' An empty reply becomes the generic ErrorMsg, and a reply beginning with "Exception"
            ' is passed through unchanged as the error text; the other extractors below repeat
            ' this same two-way check before parsing.
            If u = "" Then
                vInfo.errInfo = ErrorMsg
                Return vInfo
            ElseIf u.StartsWith("Exception") Then
                vInfo.errInfo = u
                Return vInfo
            End If
            Dim title As String = getTitle(u)
            If Not title = "" Then
                vInfo.Title = title
            End If
            ' The thumbnail address is the text after the og:image meta property up to the next
            ' double quote; it is taken even when ShowImage is off, but only stored below when the
            ' flag is set.
            Dim url_image As String = copyBetween(u, "property=""og:image"" content=""", """")
            If GarvoVia.ShowImage Then
                vInfo.urlImage = url_image
                vInfo.Image = GetImage(url_image)
            End If
            ' The video address is the text between "video_url=" and the next "?", so any query
            ' string on the stream URL is left out; if it is empty the method falls through to the
            ' ErrorMsg at the end.
            Dim src_video As String = copyBetween(u, "video_url=", "?")
            If Not src_video = "" Then
                vInfo.urlVideo = src_video
                Return vInfo
            End If
            vInfo.errInfo = ErrorMsg
        Catch ex As Exception
            vInfo.errInfo = "Excepion:" & ex.Message
        End Try
        Return vInfo
    End Function
End Class
Module vimby
    Public Function GetInfo(url As String) As VideoInfo
        Dim vInfo As New VideoInfo
        Try
            Dim u As String
            u = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If u = "" Then
                vInfo.errInfo = ErrorMsg
                Return vInfo
            ElseIf u.StartsWith("Exception") Then
                vInfo.errInfo = u
                Return vInfo
            End If
            ' The pattern targets the player setup line that carries the flashvars with the page
            ' and ID parameters; single quotes are stripped so the values come out bare.
            Dim htmlScript = regGet(u, "so.addParam.*flashvars.*Page.*ID.*").Replace("'", "")
            If (Not htmlScript = "") Then
                ' Only the part after the last comma holds the query-style parameters, e.g. "x,
                ' flashvars, p_nID=12&p_nPlayerPage=3" becomes "p_nID=12&p_nPlayerPage=3".
                htmlScript = htmlScript.Substring(htmlScript.LastIndexOf(",") + 1).Trim
            Else
                vInfo.errInfo = ErrorMsg
                Return vInfo
            End If
            Dim ID As String = ""
            Dim Page As String = ""
            Dim CategoryID As String = ""
            Dim RegionID As String = ""
            ' Each field is matched by prefix and its value is everything after the first "=", so
            ' "p_nID=12" yields "12"; a parameter that never appears stays as an empty string in
            ' the request built below.
            Dim ss = htmlScript.Split("&"c)
            For Each s In ss
                If s.StartsWith("p_nPlayerPage") Then
                    Page = s.Substring(s.IndexOf("=") + 1).Trim
                End If
                If s.StartsWith("p_nID") Then
                    ID = s.Substring(s.IndexOf("=") + 1).Trim
                End If
                If s.StartsWith("p_nCategoryID") Then
                    CategoryID = s.Substring(s.IndexOf("=") + 1).Trim
                End If
                If s.StartsWith("p_nRegionID") Then
                    RegionID = s.Substring(s.IndexOf("=") + 1).Trim
                    ' An empty region value is replaced with 0, which is sent as "0" in the rid
                    ' parameter.
                    If RegionID = "" Then
                        RegionID = 0
                    End If
                End If
            Next
            ' The four values parsed above are combined into the player's data request;
            ' XmlDocument.Load then fetches that URL directly rather than through EasyHttp.
            Dim sUrl As String = "http://www.vimby.com/include/lib/mediaplayer/action.php?id=" & ID & "&page=" & Page & "&a=getDataByID&collectionID=0&favorites=0&embed=0&cid=" & CategoryID & "&rid=" & RegionID
            Dim xmlD As New XmlDocument()
            xmlD.Load(sUrl)
            Dim xmls As XmlNodeList = xmlD.SelectNodes("/VimbyVideos/Video")
            Dim videoUrl As String = ""
            Dim serverUrl As String = ""
            Dim fileName As String = ""
            Dim thumbNail As String = ""
            Dim Title As String = ""
            ' The reply can list several Video nodes, so only the one whose id equals the page's
            ' ID is used. If none matches, serverUrl and fileName stay empty and the method ends
            ' with ErrorMsg.
            For Each n As XmlNode In xmls
                Dim cID As String = n("id").InnerText.Trim
                If cID = ID Then
                    serverUrl = n("serverUrl").InnerText.Trim
                    fileName = n("fileName").InnerText.Trim
                    thumbNail = n("thumbNail").InnerText.Trim
                    Title = RemoveInvalidChars(n("title").InnerText.Trim)
                    Exit For
                End If
            Next
            ' Title and thumbnail are filled only for a download request; otherwise only the video
            ' address is returned.
            If from = FromType.Download Then
                If Not Title = "" Then
                    vInfo.Title = Title
                End If
                If GarvoVia.ShowImage Then
                    Dim urlImage = thumbNail
                    If Not urlImage = "" Then
                        vInfo.urlImage = urlImage
                        vInfo.Image = GetImage(urlImage)
                    End If
                End If
            End If
            ' The stream address is the server prefix followed directly by the file name, so no
            ' separator is added between them.
            Dim strVideoUrl As String = serverUrl + fileName
            If Not strVideoUrl = "" Then
                vInfo.urlVideo = strVideoUrl
                Return vInfo
            End If
            vInfo.errInfo = ErrorMsg
        Catch ex As Exception
            vInfo.errInfo = "Excepion:" & ex.Message
        End Try
        Return vInfo
    End Function
End Module

Class Vimeo
    Public Shared Function getInfo(url As String) As VideoInfo
        Dim vinfo As New VideoInfo
        Try
            Dim html As String
            Dim videoUrlHD As String
            Dim title As String
            html = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If html = "" Then
                vinfo.errInfo = ErrorMsg
                Return vinfo
            ElseIf html.StartsWith("Exception") Then
                vinfo.errInfo = html
                Return vinfo
            End If
            ' The page title is cleaned and the site's "on Vimeo" suffix removed; it serves as a
            ' fallback if the JSON config below has no title.
            title = RemoveInvalidChars(getTitle(html)).Replace("on Vimeo", "").Trim
            If Not title = "" Then
                vinfo.Title = title
            End If
            Dim url_image As String = ""
            Dim videoUrl As String = ""
            Dim vimeoUrls As New VideoInfo.Vimeo
            Dim id As String = regGet(url, "\d{5,10}")
            ' The outer pattern isolates the data-config-url attribute and the inner one its
            ' quoted value, from which the quotes are then removed. The attribute is HTML-escaped,
            ' so "&amp;" is turned back into "&" before the config is requested.
            Dim configUrl As String = regGet(regGet(html, "data-config-url=""http.*?"""), """.*?""").Replace("""", "").Trim
            If Not configUrl = "" Then
                configUrl = configUrl.Replace("&amp;", "&")
                html = EasyHttp.Send(configUrl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                If Not (html = "" OrElse html.StartsWith("Exception")) Then
                    Dim jsonObj As JObject = JObject.Parse(html)
                    Try
                        ' Each optional JSON field sits in its own Try so that a missing key only
                        ' leaves that value unset instead of aborting the whole extraction.
                        title = RemoveInvalidChars(jsonObj("video")("title").ToString)
                    Catch ex As Exception
                    End Try
                    Try
                        ' The last entry of the thumbs object is taken as the image address.
                        url_image = getUrl(jsonObj("video")("thumbs").Last.ToString())
                    Catch ex As Exception
                    End Try
                    If GarvoVia.ShowImage Then
                        If Not url_image = "" Then
                            vinfo.urlImage = url_image
                            vinfo.Image = GetImage(url_image)
                        End If
                    End If
                    If Not title = "" Then
                        vinfo.Title = title
                    End If
                    Try '获取视频下载链接
                        ' The h264 section maps quality names to objects with a url field; a
                        ' missing quality throws inside its own Try and leaves that field of
                        ' vimeoUrls empty.
                        Dim urlsObj As JObject = jsonObj("request")("files")("h264")
                        If urlsObj.Count > 0 Then
                            Try
                                vimeoUrls.urlMobile = urlsObj("mobile")("url").ToString
                            Catch ex As Exception
                            End Try
                            Try
                                vimeoUrls.urlSD = urlsObj("sd")("url").ToString
                            Catch ex As Exception
                            End Try
                            Try
                                vimeoUrls.urlHD = urlsObj("hd")("url").ToString
                            Catch ex As Exception
                            End Try
                        End If
                    Catch ex As Exception
                    End Try
                    ' The chosen address prefers HD, then SD, then mobile; it only decides
                    ' success, since the caller receives all three through VimeoVideoUrls.
                    videoUrlHD = vimeoUrls.urlHD
                    If videoUrlHD = "" Then
                        videoUrlHD = vimeoUrls.urlSD
                    End If
                    If videoUrlHD = "" Then
                        videoUrlHD = vimeoUrls.urlMobile
                    End If
                Else
                    ' When the config request fails, the reply text is appended to ErrorMsg; the
                    ' check after the If then sets errInfo again.
                    vinfo.errInfo = ErrorMsg & vbCrLf & html
                End If
            End If
            ' Success is reported through VimeoVideoUrls rather than urlVideo, so callers must
            ' read the quality-specific fields.
            If (Not videoUrlHD = "") Then
                vinfo.VimeoVideoUrls = vimeoUrls
            Else
                vinfo.errInfo = ErrorMsg
            End If
            Return vinfo
        Catch ex As Exception
            vinfo.errInfo = "Exception:" & ex.Message
            Return vinfo
        End Try
    End Function

End Class

Public Class voila_fr
    Public Shared Function getInfo(url As String) As VideoInfo
        Dim vInfo As New VideoInfo
        Try
            Dim u As String
            u = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            Dim title As String = getTitle(u)
            Dim url_image As String = copyBetween(u, "property=""og:image"" content=""", """")
            '_sig=3302efeb76ab961
            Dim sig As String = copyBetween(regGet(u, "video_sig.*"""), """", """")
            ' The returned address is this stream API request built from the signature, not a
            ' direct file URL.
            Dim requestURL As String = String.Format("http://api.kewego.com//video/getStream/?format=normal&sig={0}&appToken=YOUR_APP_TOKEN", sig)
            If GarvoVia.ShowImage Then
                If Not url_image = "" Then
                    vInfo.urlImage = url_image
                    vInfo.Image = GetImage(url_image)
                End If
            End If
            If Not title = "" Then
                vInfo.Title = title
            End If
            If Not sig = "" Then
                ' The presence of a signature is the only success test here; the page reply itself
                ' is not screened for empty or error text.
                vInfo.urlVideo = UrlDecode(requestURL)
                Return vInfo
            End If
            vInfo.errInfo = ErrorMsg
        Catch ex As Exception
            vInfo.errInfo = "Excepion:" & ex.Message
        End Try
        Return vInfo
    End Function
End Class

Class vube
    Public Shared Function GetInfo(url As String) As VideoInfo
        Dim vInfo As New VideoInfo
        Try
            Dim objUrl As New Uri(url)
            Dim path = objUrl.AbsolutePath
            Dim floatee As String = ""
            ' A floatee value in the query string takes priority; otherwise the last path segment
            ' is used, e.g. "/someuser/AbCdEfGhIj" gives "AbCdEfGhIj".
            Dim htable As Hashtable = parseQueryString(objUrl)
            If htable.ContainsKey("floatee") Then
                floatee = htable("floatee").ToString
            Else
                floatee = path.Substring(path.LastIndexOf("/") + 1)
            End If
            If floatee = "" Then
                vInfo.errInfo = "Invalid video URL, for example http://vube.com/someuser/AbCdEfGhIj?t=s"
                Return vInfo
            End If
            ' The video id is looked up through the JSON API instead of parsing page HTML.
            Dim api_url As String = String.Format("http://vube.com/api/v2/video/{0}", floatee)
            Dim u As String
            u = EasyHttp.Send(api_url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If u = "" Then
                vInfo.errInfo = ErrorMsg
                Return vInfo
            ElseIf u.StartsWith("Exception") Then
                vInfo.errInfo = u
                Return vInfo
            End If
            Dim jsonObj As JObject = JObject.Parse(u)
            Dim title = RemoveInvalidChars(jsonObj("title").ToString)
            If Not title = "" Then
                vInfo.Title = title
            End If
            Dim public_id As String = jsonObj("public_id").ToString
            Dim url_image As String = jsonObj("thumbnail_src").ToString
            ' Each mtm entry describes one rendition with a height and a media_resolution_id,
            ' which together with public_id form a candidate file URL.
            Dim mtm As JArray = jsonObj("mtm")
            Dim videoUrl As String = ""
            Dim max_res As Integer = 0
            ' Only a candidate taller than the best validated one so far is probed, so the highest
            ' working height wins. With heights 360, 720 and 480, 360 validates first, then 720;
            ' 480 is skipped. If 720 failed validation, max_res would stay at 360 and 480 would
            ' then be probed.
            For Each item In mtm
                If Not item("height") Is Nothing Then
                    Dim height = item("height").ToString
                    ' Entries without a numeric height are skipped, so a rendition lacking height
                    ' never becomes a candidate.
                    If Not height = "" AndAlso IsNumeric(height) Then
                        If CDbl(height) > max_res Then
                            Dim resID = item("media_resolution_id").ToString
                            Dim strUrl As String = String.Format("http://video.thestaticvube.com/video/{0}/{1}.mp4", resID, public_id)
                            vInfo.addLogs("Testing video resolution: " & height)
                            vInfo.addLogs("   *" & strUrl)
                            If EasyHttp.isValideVideoUrl(strUrl, "", "") Then
                                max_res = height
                                videoUrl = strUrl
                                vInfo.addLogs("      * OK")
                            Else
                                vInfo.addLogs("      * Error")
                            End If
                        End If
                    End If
                End If
            Next
            vInfo.addLogs("download resolution: " & max_res)
            If GarvoVia.ShowImage Then
                If Not url_image = "" Then
                    If Not url_image.StartsWith("http") Then
                        url_image = "http:" & url_image
                    End If
                    vInfo.urlImage = url_image
                    vInfo.Image = GetImage(url_image)
                End If
            End If

            If Not videoUrl = "" Then
                vInfo.urlVideo = videoUrl.Trim()
                Return vInfo
            End If
            vInfo.errInfo = ErrorMsg
        Catch ex As Exception
            vInfo.errInfo = "Excepion:" & ex.Message
        End Try
        Return vInfo
    End Function
End Class
Module WatTV
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim html As String
            html = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If html = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf html.StartsWith("Exception") Then
                info.errInfo = html
                Return info
            End If
            Dim title As String = getTitle(html)
            If Not title = "" Then
                info.Title = title
            End If
            If GarvoVia.ShowImage Then
                'http://pic.wat.tv/r/595x419/.image/global_images/2923708_M-ES-TAC-PAS3.jpg
                Dim url_image As String = getUrl(regGet(html, "image_src.*jpg.*"))
                If Not url_image = "" Then
                    info.urlImage = url_image
                    info.Image = GetImage(url_image)
                End If
            End If
            ' The shorturl entry gives a link whose last path segment is the content key, e.g.
            ' ".../abc12" gives "abc12"; without it there is no way to query the content API.
            Dim lurl As String = regGet(html, "shorturl.*""").Replace("""", "")
            Dim shorturl As String = ""
            If Not lurl = "" Then
                shorturl = lurl.Substring(lurl.LastIndexOf("/") + 1)
            Else
                info.errInfo = ErrorMsg
                Return info
            End If
            ' This second request returns the content description that names the stream file.
            html = EasyHttp.Send("http://www.wat.tv/interface/contentv3/" + shorturl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            '"files"{ "id"=> "WATCPC20120210040959_1000k.flv",
            Dim videoUrl = getUrl(regGet(html, "files.*id.*flv").Replace("\", ""))
            If Not videoUrl = "" Then
                info.urlVideo = videoUrl
                Return info
            End If
            info.errInfo = ErrorMsg
        Catch ex As Exception
            info.errInfo = "Excepion:" & ex.Message
        End Try
        Return info
    End Function
End Module

Module webinarwithjohn
    Public Function getInfo(url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim h As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If h = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf h.StartsWith("Exception") Then
                info.errInfo = h
                Return info
            End If
            Dim title As String = getTitle(h)
            If Not title = "" Then
                info.Title = title
            End If
            Dim videoUrl As String = ""
            ' The pattern finds a "file" key followed by spaces or a colon and a single-quoted
            ' value, matched lazily so it stops at the first closing quote.
            videoUrl = getUrl(regGet(h, "file[\s\:]+'.*?'"))
            If Not videoUrl = "" Then
                info.urlVideo = UrlDecode(videoUrl)
                Return info
            End If
            info.errInfo = ErrorMsg
        Catch ex As Exception
            info.errInfo = "Excepion:" & ex.Message
        End Try
        Return info
    End Function
End Module

Class Wideo
    Public Shared Function GetInfo(url As String) As VideoInfo
        Dim vInfo As New VideoInfo
        Try
            Dim u As String
            u = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If u = "" Then
                vInfo.errInfo = ErrorMsg
                Return vInfo
            ElseIf u.StartsWith("Exception") Then
                vInfo.errInfo = u
                Return vInfo
            End If
            Dim title As String = getTitle(u)
            If Not title = "" Then
                vInfo.Title = title
            End If
            If GarvoVia.ShowImage Then
                Dim url_image As String = getUrl(regGet(u, "og:image.*"))
                If Not url_image = "" Then
                    vInfo.urlImage = url_image
                    vInfo.Image = GetImage(url_image)
                End If
            End If
            ' The signature is the quoted value after video_sig; the player key is the word
            ' characters after "playerKey=". Only the key is checked, so an empty signature still
            ' goes on to the API calls.
            Dim sig As String = regGet(regGet(u, "video_sig[\s\=]+"".*?"""), """.*?""").Replace("""", "").Trim
            Dim playerKey As String = regGet(u, "playerKey=\w+").Replace("playerKey=", "")
            If playerKey = "" Then
                vInfo.errInfo = ErrorMsg
                Return vInfo
            End If
            Dim d As String

            ' Two POSTs must run in order: the first returns the player_app_token, and the second
            ' needs that token as appToken to obtain the stream address.
            d = String.Format("playerKey={0}&language_code=fr&player_type=kp&request_verbose=false&sig={1}", playerKey, sig)

            u = EasyHttp.Send("http://api.kewego.com/config/getStreamInit/", d, EasyHttp.HTTPMethod.POST, "", Nothing, "")
            Dim xmlDoc As New XmlDocument()
            ' The POST reply is text, so it is wrapped in a stream before XmlDocument.Load parses
            ' it.
            xmlDoc.Load(GetStream(u))
            Dim xnlist As XmlNode = xmlDoc.SelectSingleNode("/kewego_response/message")
            Dim key As String = xnlist("player_app_token").InnerText.Trim

            ' The host_url value is sent already percent-encoded and ends with the first seven
            ' characters of sig; a signature shorter than seven characters makes Substring throw,
            ' which the Catch turns into errInfo.
            d = "appToken=" + key + "&sig=" + sig & "&mode=internal&host%5Furl=http%3A%2F%2Fwww%2Ewideo%2Efr%2Fvideo%2F" & sig.Substring(0, 7)
            u = EasyHttp.Send("http://api.kewego.com/video/getStreamURL/", d, EasyHttp.HTTPMethod.POST, "", Nothing, "")
            xmlDoc.Load(GetStream(u))
            xnlist = xmlDoc.SelectSingleNode("/kewego_response/message")
            Dim video_url = UrlDecode(xnlist("videoStream").InnerText.Trim)
            Dim sExt As String = ""
            sExt = video_url.Substring(0, video_url.LastIndexOf("?"))
            sExt = sExt.Substring(sExt.LastIndexOf(".") + 1).Trim
            If Not video_url = "" Then
                vInfo.ExtName = sExt
                vInfo.urlVideo = video_url
                Return vInfo
            End If
            vInfo.errInfo = ErrorMsg
        Catch ex As Exception
            vInfo.errInfo = "Excepion:" & ex.Message
        End Try
        Return vInfo
    End Function
End Class

Module wunbuck
    Public Function getInfo(url As String) As VideoInfo
        Dim vInfo As New VideoInfo
        Try
            Dim html As String
            html = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If html = "" Then
                vInfo.errInfo = ErrorMsg
                Return vInfo
            ElseIf html.StartsWith("Exception") Then
                vInfo.errInfo = html
                Return vInfo
            End If
            ' The title is read only for a download request.
            If from = FromType.Download Then
                Dim title As String = getTitle(html)
                If Not title = "" Then
                    vInfo.Title = title
                End If
            End If
            ' The flvPath pattern is greedy, so it runs up to the last "flv" on that line of the
            ' page.
            Dim videoUrl As String = regGet(html, "flvPath=http://.*flv")
            If Not videoUrl = "" Then
                videoUrl = getUrl(videoUrl)
            End If
            If Not videoUrl = "" Then
                ' The extracted address is URL-decoded before it is returned.
                vInfo.urlVideo = UrlDecode(videoUrl)
                Return vInfo
            End If
            vInfo.errInfo = ErrorMsg
        Catch ex As Exception
            vInfo.errInfo = "Excepion:" & ex.Message
        End Try
        Return vInfo
    End Function
End Module
