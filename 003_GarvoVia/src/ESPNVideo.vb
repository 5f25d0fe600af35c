' Turns an ESPN clip page into a direct video URL using two requests. The clip page gives a video
' id and a player id, which are joined into a playlist XML request. The first item of that
' playlist supplies the asset path, plus the headline and thumbnail when requested. Failures are
' never thrown: an empty page, an 'Exception' response, no asset path or any caught exception ends
' up in errInfo.
Imports System.Web

Module ESPNVideo
    Public Function GetInfo(ByVal url As String) As VideoInfo

        Dim vidInfo As New VideoInfo()
        Try
            Dim html As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If html = "" Then
                vidInfo.errInfo = Func.ErrorMsg
                Return vidInfo
            End If

            If html.StartsWith("Exception") Then
                vidInfo.errInfo = html
                Return vidInfo
            End If
            'url = 
            'http://sports.espn.go.com/mma/ufc/video/clip?id=6199251&cc=3237
            'Expected result
            'http://sports.espn.go.com/videohub/mpf/config/player/playlist.xml?id=6199251&player=920188326
            'var videoID = '6199251';
            'flashvars.player = "920188326";
            'http://sports.espn.go.com/videohub/mpf/config/player/playlist.xml?id=6196321&player=920185146
            Dim id As String = Tools.regGet(Tools.regGet(html, "\bvideo/\bclip.\w*=\d*--"), "\d*\d")
            ' If the value holds no '=', LastIndexOf gives -1 and Substring(0) keeps the whole
            ' string.
            id = id.Substring(id.LastIndexOf("=") + 1).Trim()

            ' The greedy match runs from 'flashvars.player' to the last double quote on the line.
            ' For 'flashvars.player = "920188326";' the match with its quotes removed is
            ' 'flashvars.player = 920188326', and the text after the last '=' is 920188326.
            Dim flashvars_player As String = Tools.regGet(html, "flashvars.player.*""").Replace("""", "")
            flashvars_player = flashvars_player.Substring(flashvars_player.LastIndexOf("=") + 1).Trim()

            Dim playlistUrl As String = "http://sports.espn.go.com/videohub/mpf/config/player/playlist.xml" + _
                "?id=" + id + "&player=" + flashvars_player
            html = EasyHttp.Send(playlistUrl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

            Dim Doc As New Xml.XmlDocument()
            Doc.Load(Tools.GetStream(html))

            Dim nodeItem As Xml.XmlNode = Doc.SelectSingleNode("/playlist/channel/item")

            ' Headline and thumbnail are read only for downloads. Other callers get just the video
            ' URL.
            If Func.from = FromType.Download Then
                'image
                If GarvoVia.ShowImage Then
                    Dim thumbnailUrl As String = "http://assets.espn.go.com" + nodeItem("thumbnailurl").InnerText
                    If thumbnailUrl <> "" Then
                        vidInfo.urlImage = thumbnailUrl
                        vidInfo.Image = Tools.GetImage(thumbnailUrl)
                    End If
                End If
                'title
                Dim title As String = Tools.RemoveInvalidChars(nodeItem("headline").InnerText.Trim)
                If title <> "" Then
                    vidInfo.Title = title
                End If

            End If

            Dim hd As String = ""
            Dim asseturlNode As Xml.XmlElement = nodeItem("asseturl")
            ' The 'high' attribute is preferred; the element text is the fallback.
            If asseturlNode.HasAttribute("high") Then
                hd = asseturlNode.Attributes("high").Value.Trim
            Else
                hd = asseturlNode.InnerText.Trim
            End If
            asseturlNode = Nothing

            If hd <> "" Then
                ' Only the text after the first '=' is appended to the fixed media host. With no
                ' '=', IndexOf gives -1 and the whole value is kept.
                hd = "http://brsseavideo-ak.espn.go.com/motion/" + hd.Substring(hd.IndexOf("=") + 1).Trim
                vidInfo.urlVideo = Tools.UrlDecode(hd)
                Return vidInfo
            End If

            vidInfo.errInfo = Func.ErrorMsg
            Return vidInfo
        Catch ex As Exception
            vidInfo.errInfo = "Excepion:" + ex.Message
            Return vidInfo
        End Try
    End Function
End Module
