''' <summary>
''' Resolves a video page address into a VideoInfo by asking a results handler about the page's
''' numeric id. It then reads the title, an optional thumbnail and a video address from the
''' handler's JSON-like reply. Two candidate video addresses are derived by adding "_1" or "_2" to
''' the id. The "_2" form is used only if a probe of it answers with status 202 Accepted; otherwise
''' the "_1" form is returned without being checked. Failures are reported by returning the same
''' info object with errInfo set, not by throwing.
''' </summary>
Module Min5

    Public Function GetInfo(url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim sPage As String
            Dim title As String
            Dim urlImage As String
            Dim urlVideo As String

            'http://www.5min.com/Video/257662830
            'getXmlInfoUrl: "http://syn.5min.com/handlers/SenseHandler.ashx?func=GetResults&playlist=257662830&url=http://www.5min.com/Video/257662830",
            Dim videoId As String = Tools.regGet(Tools.regGet(url, "[-/]\d{5,20}"), "\d+")
            ' The handler gets the numeric id as the playlist and the page address, URL-encoded,
            ' as url. The id is the digits of the first "-" or "/" followed by 5 to 20 digits.
            url = String.Format("http://syn.5min.com/handlers/SenseHandler.ashx?func=GetResults&playlist={0}&url={1}", videoId, Tools.UrlEncode(url))

            ' An empty reply is reported with the shared ErrorMsg. A reply starting with
            ' "Exception" is copied into errInfo unchanged as the error text.
            sPage = EasyHttp.[Send](url)
            If sPage = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf sPage.StartsWith("Exception") Then
                info.errInfo = sPage
                Return info
            End If

            ' The non-greedy match takes the first "Title":"..." pair. Removing the key and every
            ' double quote leaves the bare value, which ends at its first inner quote.
            title = Tools.RemoveInvalidChars(Tools.regGet(sPage, """Title"":"".*?""").Replace("""Title"":", "").Replace("""", "").Trim)
            If Not title = "" Then
                info.Title = title
            End If

            If ShowImage Then
                urlImage = Tools.getUrl(Tools.regGet(sPage, """ThumbURL"":"".*?"""))
                If Not urlImage = "" Then
                    info.urlImage = Tools.UrlDecode(urlImage)
                    info.Image = Tools.GetImage(urlImage)
                End If
            End If

            ' The videoUrl= parameter is matched up to its trailing "&" and URL-decoded, then that
            ' "&" is trimmed from the address.
            urlVideo = Tools.getUrl(Tools.UrlDecode(Tools.regGet(sPage, "videoUrl=.*?&"))).Trim("&")
            If Not urlVideo = "" Then
                ' Replace changes every occurrence of the id, so a path ending 257662830.mp4
                ' becomes 257662830_1.mp4 here and 257662830_2.mp4 on the next line.
                Dim VideoUrl_1 As String = urlVideo.Replace(videoId, videoId & "_1")
                Dim VideoUrl_2 As String = urlVideo.Replace(videoId, videoId & "_2")
                Try
                    ' Any exception from the probe is swallowed, so a failed request falls through
                    ' to the "_1" address. Any status other than 202 does the same.
                    Using response As System.Net.HttpWebResponse = EasyHttp.GetWebResponse(VideoUrl_2)
                        If response.StatusCode = System.Net.HttpStatusCode.Accepted Then
                            info.urlVideo = VideoUrl_2
                            Return info
                        End If
                    End Using
                Catch ex As Exception

                End Try
                info.urlVideo = VideoUrl_1
                Return info
            End If

            ' This is reached only when no video address was found; a title or image already set
            ' stays on the returned info.
            info.errInfo = ErrorMsg
            Return info
        Catch ex As Exception
            info.errInfo = "Exception:" & ex.Message
            Return info
        End Try
    End Function
End Module
