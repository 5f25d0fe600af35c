' Resolves a Mediaset video page into a playable address. GetInfo reads the title and thumbnail
' from the page. It then finds a numeric stream id in the URL, or failing that in the page's "id"
' field, and asks a CDN selector for the stream's video sources. Among the returned sources it
' prefers MP4, then F4V, FLV and WMV. Errors come back in errInfo on the returned VideoInfo.
Imports System.Collections

Module video_mediaset_it

    Function GetInfo(ByVal url As String) As VideoInfo

        Dim result As New VideoInfo
        Try
            Dim strHtml As String = EasyHttp.Send(url)

            Dim title As String = getTitle(strHtml)
            If title <> "" Then
                result.Title = title
            End If

            ' The image address is read even when ShowImage is off, but it is only stored when
            ' ShowImage is set.
            Dim imageUrl As String = copyBetween(strHtml, "rel=""image_src"" href=""", """")
            If ShowImage Then
                If imageUrl <> "" Then
                    result.urlImage = imageUrl
                    result.Image = GetImage(imageUrl)
                End If
            End If

            'http://www.mediaset.it/video/demo.html?vid=900494951
            Dim video_id As String = regGet(url, "\d{4,10}")
            If video_id = "" Then
                video_id = copyBetween(strHtml, """id"": """, """")
            End If

            'http://cdnselector.xuniplay.fdnames.com/GetCDN.aspx?streamid=303321912
            Dim url_media As String = "http://cdnselector.xuniplay.fdnames.com/GetCDN.aspx?streamid=" & video_id
            Dim html_media As String = EasyHttp.Send(url_media)

            Dim urlVideo As String = "", urlVideo_mp4, urlVideo_f4v, urlVideo_flv, urlVideo_wmv As String
            urlVideo_mp4 = ""
            urlVideo_f4v = ""
            urlVideo_flv = ""
            urlVideo_wmv = ""

            If html_media <> "" Then
                ' Each match is one <video src="..."> tag, and getUrl reduces it to the address
                ' inside.
                Dim list As ArrayList = regGetAll(html_media, "<video\s+src="".*?""")
                For Each s As String In list
                    s = getUrl(s)
                    ' Within one extension a later source overwrites an earlier one, so the last
                    ' listed source of each type is kept. An address with any other extension is
                    ' ignored.
                    If s.ToLower.EndsWith(".mp4") Then
                        urlVideo_mp4 = s
                    End If
                    If s.ToLower.EndsWith(".f4v") Then
                        urlVideo_f4v = s
                    End If
                    If s.ToLower.EndsWith(".flv") Then
                        urlVideo_flv = s
                    End If
                    If s.ToLower.EndsWith(".wmv") Then
                        urlVideo_wmv = s
                    End If
                Next
            End If

            ' A format is used only if every format before it in the order MP4, F4V, FLV, WMV is
            ' missing.
            urlVideo = urlVideo_mp4
            If urlVideo = "" Then
                urlVideo = urlVideo_f4v
            End If
            If urlVideo = "" Then
                urlVideo = urlVideo_flv
            End If
            If urlVideo = "" Then
                urlVideo = urlVideo_wmv
            End If

            If urlVideo <> "" Then
                result.urlVideo = UrlDecode(urlVideo)
                Return result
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


End Module
