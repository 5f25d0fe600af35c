''' <summary>
''' Resolves a video page into an HLS playlist address. It reads the id of word characters after
''' /video/ in the given address, or failing that from the page's canonical link. It then queries a
''' JSON track-info API built from that id and takes the first "m3u8" value. The title comes from
''' the og:title meta tag, with twitter:title as a fallback. The og:image address is fetched as a
''' thumbnail only when ShowImage is set. A found playlist is returned with ism3u8 set to True; any
''' other outcome sets errInfo.
''' </summary>
Class Rutube

    Public Shared Function getInfo(url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim sPage As String
            Dim videoApiUrl As String
            Dim jsonPage As String
            Dim title As String
            Dim urlImage As String
            Dim urlVideo As String
            Dim videoId As String
            Dim reg_og_url As String
            Dim reg_m3u8_url As String

            'http://rutube.ru/video/9ab173ac8a28e745f4685921cf38dfba/
            'Reuters Digital Hub Content 20 Apr 2013 - UPDATED

            sPage = EasyHttp.[Send](url)
            If sPage = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf sPage.StartsWith("Exception") Then
                info.errInfo = sPage
                Return info
            End If

            ' Only \w characters are taken, so the id stops at the next "/" or any other non-word
            ' character.
            videoId = Tools.regGet(url, "/video/\w+").Replace("/video/", "").Trim
            If videoId = "" Then
                reg_og_url = Tools.getUrl(Tools.regGet(sPage, """canonical"".*"))
                videoId = Tools.regGet(reg_og_url, "/video/\w+").Replace("/video/", "").Trim
            End If

            ' With no id from either the address or the canonical link, no API call is made.
            If videoId = "" Then
                info.errInfo = "Invalid video URL, for example http://rutube.ru/video/9ab173ac8a28e745f4685921cf38dfba/"
                Return info
            End If

            title = Tools.RemoveInvalidChars(Tools.regGet(Tools.regGet(Tools.regGet(sPage, "og:title.*"), "content="".*?"""), """.*?""").Replace("""", "").Trim)
            If title = "" Then
                title = Tools.RemoveInvalidChars(Tools.regGet(Tools.regGet(Tools.regGet(sPage, "twitter:title.*"), "content="".*?"""), """.*?""").Replace("""", "").Trim)
            End If
            If Not title = "" Then
                info.Title = title
            End If

            videoApiUrl = String.Format("http://rutube.ru/api/play/{0}/{1}/?format=json", "trackinfo", videoId)
            urlVideo = ""

            ' The image address is extracted even when ShowImage is off, but it is only fetched
            ' and stored when ShowImage is on.
            urlImage = Tools.getUrl(Tools.regGet(sPage, """og:image"".*"))
            If ShowImage Then
                If Not urlImage = "" Then
                    info.urlImage = urlImage
                    info.Image = Tools.GetImage(urlImage)
                End If
            End If

            jsonPage = EasyHttp.[Send](videoApiUrl)
            ' The pattern allows whitespace between "m3u8": and the opening quote, so both compact
            ' and indented JSON match.
            reg_m3u8_url = Tools.getUrl(Tools.regGet(jsonPage, """m3u8"":[\s]+"".*?"""))

            If Not reg_m3u8_url = "" Then
                info.urlVideo = reg_m3u8_url
                info.ism3u8 = True
                Return info
            End If

            info.errInfo = ErrorMsg
            Return info
        Catch ex As Exception
            info.errInfo = "Excepion:" & ex.Message
            Return info
        End Try
    End Function
End Class
