' Turns an episode page into a direct video address. getInfo downloads and URL-decodes the page,
' sets the title (the caller's or the page's) and an optional thumbnail, then tries a fixed
' sequence of embed-host patterns. It cleans the first match and hands it to get_url. get_url
' branches on the host: it fetches the embed page or a player API and cuts the address out,
' delegates to Dailymotion or YouTube, or returns the source unchanged. Errors in getInfo go to
' errInfo; get_url swallows its errors and returns an empty string, which getInfo reports as
' Func.ErrorMsg.
Imports System.Web
Public Class animefreak

    ''' <summary>
    ''' A title or image address supplied by the caller is used as is; an empty title falls back to
    ''' Tools.getTitle on the page.
    ''' </summary>
    Public Shared Function getInfo(ByVal url As String, Optional ByVal image_url As String = "", Optional ByVal title As String = "") As VideoInfo
        Dim info As New VideoInfo

        Try
            ' The page is decoded before matching, so every pattern below runs on decoded text.
            Dim str As String = Tools.UrlDecode(EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, ""))
            If str = "" Then
                info.errInfo = Func.ErrorMsg
                Return info
            End If
            If str.StartsWith("Exception") Then
                info.errInfo = str
                Return info
            End If
            If title = "" Then
                title = Tools.getTitle(str)
            End If
            info.Title = title

            If ShowImage Then
                If Not image_url = "" Then
                    info.urlImage = image_url
                    info.Image = Tools.GetImage(image_url)
                End If
            End If
            ' The checks run in priority order and stop at the first hit. A page embedding both an
            ' upload2 and a dailymotion player resolves through upload2.
            Dim src_url As String = ""
            If src_url = "" Then
                src_url = Tools.regGet(str, "http://upload2.com.*?""")
            End If

            ' The videoweed pattern accepts both the .es and .com domains and ends at the first
            ' quote of either kind.
            If src_url = "" Then
                'http://embed.videoweed.com/embed.php?v=1mrdi9
                src_url = Tools.regGet(str, "http://embed.videoweed.(es|com)+/embed.php[\s\S]+?(""|')")
            End If
            If src_url = "" Then
                src_url = Tools.regGet(str, "http://www.animeultima.tv/.*?""")
            End If
            If src_url = "" Then
                src_url = Tools.regGet(str, "http://auengine.com/embed.php.*?""")
            End If

            If src_url = "" Then
                src_url = Tools.regGet(str, "http://www.uploadc.com/.*?""")
            End If
            If src_url = "" Then
                src_url = Tools.regGet(str, "http://mp4upload.com/.*?""")
            End If
            If src_url = "" Then
                src_url = Tools.regGet(str, "http://www.dailymotion.com/.*?""")
            End If
            If src_url = "" Then
                ' This pattern ends at the docid's word characters rather than at a quote, so
                ' nothing trails it.
                src_url = Tools.regGet(str, "http://video.google.com/googleplayer.swf\?docid=-\w+")
            End If
            If src_url = "" Then
                src_url = Tools.regGet(str, "http://www.veoh.com/static/swf/webplayer.*?""")
            End If
            If src_url = "" Then
                src_url = Tools.regGet(str, "http://embed.novamov.com.*?'")
            End If
            If src_url = "" Then
                ' As a last resort, this takes an address whose host is a dotted group of digits,
                ' up to the next quote.
                src_url = Tools.regGet(str, "http://\d+.\d+.\d+.\d+/.*?('|"")")
            End If
            ' Strips the closing quote the patterns captured and turns "&amp;" back into "&". If
            ' nothing matched, src_url stays empty, the Uri constructor in get_url throws, and an
            ' empty result follows.
            src_url = src_url.Replace("""", "").Replace("'", "").Replace("&amp;", "&")
            Dim url_video = get_url(src_url)
            If Not url_video = "" Then
                info.urlVideo = url_video.Trim()
                Return info
            End If
            info.errInfo = Func.ErrorMsg
            Return info
        Catch e As Exception
            info.errInfo = "Excepion:" + e.Message
            Return info
        End Try
    End Function

    Private Shared Function get_url(ByVal src_url As String) As String
        Dim url_video As String = ""
        Try
            Dim uri As New Uri(src_url)
            Dim url_host As String = uri.DnsSafeHost
            Dim str As String
            Select Case url_host
                Case "upload2.com"
                    str = EasyHttp.Send(src_url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                    url_video = Tools.copyBetween(str, "video=", "&")
                Case "embed.videoweed.es", "embed.videoweed.com"
                    str = EasyHttp.Send(src_url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                    Dim file As String = Tools.copyBetween(str, "flashvars.file=""", """")
                    Dim filekey As String = Tools.copyBetween(str, "flashvars.filekey=""", """")
                    ' The embed page only gives a file id and key from its flashvars. The player
                    ' API is then queried with them, and the address is the text between "url="
                    ' and the next "&" of its reply.
                    Dim url_api As String = String.Format("http://www.videoweed.es/api/player.api.php?codes=undefined&key={0}&user=undefined&pass=undefined&file={1}", filekey, file)
                    str = EasyHttp.Send(url_api, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                    url_video = Tools.copyBetween(str, "url=", "&")
                Case "www.uploadc.com"
                    str = EasyHttp.Send(src_url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                    url_video = Tools.copyBetween(str, "'file','", "'")

                Case "rd3.videos.sapo.pt"
                Case "www.videozer.com"
                Case "www.dailymotion.com"
                    Dim info As New VideoInfo
                    ' Only the delegated urlVideo is kept; any errInfo from Dailymotion is dropped
                    ' here and below for YouTube.
                    info = Dailymotion.getInfo(src_url)
                    Return info.urlVideo

                Case "www.youtube.com"
                    Dim info As New VideoInfo
                    info = YouTube.GetInfo(src_url)
                    Return info.urlVideo
                Case "embed.novamov.com"
                    'flashvars.file="byfvshmnkous";
                    'flashvars.filekey="9387.1040244747";
                    str = EasyHttp.Send(src_url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                    Dim file As String = Tools.copyBetween(str, "flashvars.file=""", """")
                    Dim filekey As String = Tools.copyBetween(str, "flashvars.filekey=""", """")
                    ' Uses the same two-step flashvars and player API lookup as videoweed, against
                    ' the novamov API.
                    Dim url_api As String = String.Format("http://www.novamov.com/api/player.api.php?codes=undefined&key={0}&user=undefined&pass=undefined&file={1}", filekey, file)
                    str = EasyHttp.Send(url_api, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                    url_video = Tools.copyBetween(str, "url=", "&")

                Case "www.animeultima.tv"
                    str = EasyHttp.Send(src_url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                    ' Narrows the page to the playlist block up to its first "]", then to the line
                    ' holding "url" and "token". The first single-quoted value on that line is
                    ' URL-decoded and returned.
                    Dim reg_playlist As String = Tools.regGet(str, "playlist[\S\s]+?]")
                    Dim reg As String = Tools.regGet(reg_playlist, "url.*token.*")
                    If Not reg = "" Then
                        reg = Tools.copyBetween(reg, "'", "'").Trim()
                        Return Tools.UrlDecode(reg)

                    End If
                Case "auengine.com", "www.auengine.com"
                    'file: "http://www.auengine.com/media/videos/1352100045.mp4?start=0"
                    str = EasyHttp.Send(src_url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                    Dim reg_playlist As String = Tools.regGet(str, "playlist[\S\s]+?]")
                    ' Works like the animeultima case, but picks the playlist line containing
                    ' "videos".
                    Dim reg As String = Tools.regGet(reg_playlist, "url.*videos.*")
                    If Not reg = "" Then
                        reg = Tools.copyBetween(reg, "'", "'").Trim()
                        Return Tools.UrlDecode(reg)

                    End If

                Case "api.ning.com"
                Case "dc100.4shared.com"

                Case "www.videobb.com"
                Case "www.twitvid.com"

                ' Unlisted hosts are treated as already being a direct video address.
                Case Else
                    url_video = src_url
            End Select

        Catch e As Exception

        End Try

        ' After any exception, url_video keeps whatever it held, which is empty unless the failure
        ' came after it was set.
        Return url_video
    End Function
End Class
