' Resolves a video page link through the site's JSON endpoint instead of scraping HTML. The
' numeric id is pulled from the link, its JSON is fetched, and any video with a YouTube id is
' handed over to YouTube.GetInfo. Otherwise the title, thumbnail and an MP4 link are read from the
' "video" object. Each MP4 quality is checked with EasyHttp.isValideVideoUrl, high quality first.
' Unlike the other extractors here, the title is set whatever the value of from. Failures are
' reported through errInfo.
Imports Newtonsoft.Json.Linq

Class CollegeHumor
    Public Shared Function GetInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo

        Try
            ' get 6902724 from http://www.collegehumor.com/video/6902724/comic-con-cosplay-catastrophe
            Dim vid As String = regGet(regGet(url, "/\d+/"), "\d+")
            If vid = "" Then
                vidInfo.errInfo = "Invalid video URL, for example http://www.collegehumor.com/video/6902724/comic-con-cosplay-catastrophe"
                Return vidInfo
            End If

            ' The id from the existing example yields a request for
            ' …/moogaloop/video/6902724.json.
            Dim surl As String = String.Format("http://www.collegehumor.com/moogaloop/video/{0}.json", vid)
            Dim src As String = EasyHttp.Send(surl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

            If src = "" Then
                vidInfo.errInfo = ErrorMsg
                Return vidInfo
            ElseIf src.StartsWith("Exception") Then
                vidInfo.errInfo = src
                Return vidInfo
            End If

            Dim jobj As JObject = Newtonsoft.Json.Linq.JObject.Parse(src)
            Dim jvideo As JToken = jobj("video")
            Dim title As String
            Dim image As String
            Dim jsource As JToken
            Dim videoUrl As String

            Try
                ' A non-null youtubeId makes YouTube.GetInfo's result the whole answer. Any
                ' exception in this check is swallowed, and the native MP4 path runs instead.
                If jvideo("youtubeId") IsNot Nothing AndAlso jvideo("youtubeId").Type <> JTokenType.Null Then
                    Dim yid As String = CStr(jvideo("youtubeId"))
                    Dim surl_yt As String = String.Format("http://www.youtube.com?v={0}", yid)
                    Return YouTube.GetInfo(surl_yt)
                End If
            Catch ex As Exception

            End Try

            ' If the "video" object or its "title" is missing, this throws and the outer Catch
            ' reports it.
            title = RemoveInvalidChars(jvideo("title").ToString)
            If title <> "" Then vidInfo.Title = title

            image = jvideo("thumbnail").ToString
            jsource = jvideo("mp4")

            videoUrl = ""
            ' The loop stops at the first quality that passes validation. If neither passes,
            ' videoUrl keeps the last string read, so a non-empty link can still be returned.
            For Each item As String In New String() {"high_quality", "low_quality"}
                Try
                    ' If this lookup throws, the exception is swallowed and videoUrl keeps the
                    ' value from the previous iteration.
                    videoUrl = jsource(item).ToString
                    vidInfo.addLogs("Testing video quality: " & item)

                    If videoUrl <> "" AndAlso EasyHttp.isValideVideoUrl(videoUrl, "", "") Then
                        vidInfo.addLogs("      * OK")
                        Exit For
                    Else
                        vidInfo.addLogs("      * Error")
                    End If
                Catch ex As Exception

                End Try
            Next

            ' The thumbnail is fetched whenever ShowImage is set, not only in download mode.
            If ShowImage Then
                If image <> "" Then
                    vidInfo.urlImage = image
                    vidInfo.Image = Tools.GetImage(image)
                End If
            End If

            If videoUrl <> "" Then
                vidInfo.urlVideo = videoUrl.Trim
                Return vidInfo
            End If
            vidInfo.errInfo = ErrorMsg
            Return vidInfo
        Catch ex As Exception
            vidInfo.errInfo = "Excepion:" & ex.Message
            Return vidInfo
        End Try
    End Function
End Class
