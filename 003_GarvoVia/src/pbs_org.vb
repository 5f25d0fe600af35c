' Resolves a PBS video page into a title, an optional thumbnail and a direct video address.
' getInfo first looks for a numeric id in the URL itself. Failing that, it fetches the page,
' follows the first iframe that points at video.pbs.org and reads a quoted videoId from that
' player page. With an id it calls the videoInfo JSONP service, cuts the JSON object out of the
' callback wrapper and reads title, image_url and alternate_encoding.url. Failures come back in
' errInfo on the returned VideoInfo, not as exceptions.
Imports System.Collections
Imports Newtonsoft.Json.Linq

Public Class pbs_org
    Public Shared Function getInfo(ByVal url As String) As VideoInfo

        Dim result As New VideoInfo

        Try
            Dim strTitle As String = "", strImageUrl As String = "", strHtml As String = ""

            'http://video.pbs.org/video/2365114972/
            'http://www.pbs.org/video/2365114972/

            Dim strVideoId As String = regGet(regGet(url, "/video/\d+"), "\d+")
            If strVideoId = "" Then
                strVideoId = regGet(regGet(url, "/viralplayer/\d+"), "\d+")
            End If

            If strVideoId = "" Then
                strHtml = EasyHttp.Send(url, "")

                '<div data-video-available="false" class="article-video">
                '    <iframe src="//video.pbs.org/viralplayer/2365114972/" height="480" width="768" frameborder="0"
                '        scrolling="no" marginheight="0" marginwidth="0"></iframe>
                '</div>

                Dim list As ArrayList = Tools.regGetAll(strHtml, "<iframe[\s\S]+?</iframe>")
                Dim strIframe As String = ""

                If list.Count > 0 Then
                    For Each s As String In list
                        If s.Contains("video.pbs.org") Then
                            ' Pulls the quoted src value, drops both quote kinds and decodes
                            ' &amp; so it can be requested. The src may be protocol-relative,
                            ' as in the sample above.
                            strIframe = regGet(regGet(s, "src[\s\=]+[\'\""].*?[\'\""]"), "[\'\""].*?[\'\""]").Replace("""", "").Replace("'", "").Trim.Replace("&amp;", "&")
                            Exit For
                        End If
                    Next
                End If

                If strIframe <> "" Then
                    strHtml = EasyHttp.Send(strIframe)
                    ' The player page is expected to contain videoId: '2365114972'; the quotes are
                    ' required by the pattern and then dropped by the digit match.
                    strVideoId = regGet(regGet(strHtml, "videoId[\s\:]+'\d+'"), "\d+")
                End If
            End If

            If strVideoId = "" Then
                With result
                    .errInfo = "Invalid video URL, for example http://video.pbs.org/video/2365114972/"
                    Return result
                End With
            End If
            Dim url_api As String = ""
            Dim l As String = ""
            ' The current time is joined without padding and sent as the _ parameter, so the
            ' request URL changes from one second to the next.
            l = String.Format("{0}{1}{2}{3}{4}{5}", Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, Now.Second)
            url_api = String.Format("http://video.pbs.org/videoInfo/{0}/?format=jsonp&callback=video_info&_={1}", strVideoId, l)
            ' The greedy match runs from the first { to the last }, which strips the video_info(
            ' ... ) JSONP wrapper and leaves parseable JSON.
            strHtml = Tools.regGet(EasyHttp.Send(url_api), "\{[\s\S]+\}")

            If strHtml = "" Then
                With result
                    .errInfo = ErrorMsg
                    Return result
                End With
            End If

            Dim json As JObject = JObject.Parse(strHtml)
            Dim opro As JObject

            strTitle = json("title").ToString
            strImageUrl = json("image_url").ToString
            result.Title = strTitle
            If ShowImage Then
                result.urlImage = strImageUrl
                result.Image = Tools.GetImage(strImageUrl)
            End If

            Dim s3 As String

            ' If alternate_encoding is absent, opro is Nothing and reading url throws, so the
            ' Catch below reports it as an exception message.
            opro = json("alternate_encoding")
            s3 = opro("url").ToString
            If s3 <> "" Then
                result.urlVideo = Tools.UrlDecode(s3)
            Else
                result.errInfo = ErrorMsg
            End If

            Return result
        Catch ex As Exception
            With result
                .errInfo = "Excepion:" & ex.Message
                Return result
            End With
        End Try
    End Function


End Class
