Public Class ign_com
    Public Shared Function getInfo(url As String) As VideoInfo
        Dim vinfo As New VideoInfo()

        Try
            Dim s As String = EasyHttp.Send(url)
            Dim title As String = Tools.getTitle(s)
            vinfo.Title = title

            ' The thumbnail is the content of the og:image meta tag.
            Dim imgUrl As String = Tools.copyBetween(s, "property=""og:image"" content=""", """")
            If imgUrl <> "" Then
                If GarvoVia.ShowImage Then
                    If imgUrl <> "" Then
                        vinfo.urlImage = imgUrl
                        vinfo.Image = Tools.GetImage(imgUrl)
                    End If
                End If
            End If

            ' The id comes from the page script and names the SMIL index fetched next.
            Dim videoId As String = Tools.copyBetween(s, "video_id = """, """")

            '获取索引
            Dim up As String = String.Format("http://apis.ign.com/video/v3/videos/osmf/{0}.smil", videoId)
            ' s now holds the SMIL index instead of the page.
            s = EasyHttp.Send(up)

            ' Each "video src=" line is one rendition.
            Dim alist As ArrayList = Tools.regGetAll(s, "video\s+src=.*")
            If alist.Count > 0 Then
                ' curBit starts at 0, so only numeric bitrates above 0 count. The highest wins,
                ' and on a tie the first is kept.
                Dim curBit As String = CStr(0)
                Dim urlVideo As String = ""
                For Each item As String In alist
                    Dim bit = Tools.copyBetween(item, "system-bitrate=""", """")
                    If bit <> "" Then
                        If IsNumeric(bit) Then
                            If CDbl(bit) > CDbl(curBit) Then
                                urlVideo = "http://" + Tools.copyBetween(item, "src=""", """").Trim()
                                curBit = CStr(bit)
                            End If
                        End If
                    End If
                Next

                If urlVideo <> "" Then
                    vinfo.urlVideo = Tools.UrlDecode(urlVideo)
                    Return vinfo
                Else
                    vinfo.errInfo = Func.ErrorMsg
                    Return vinfo
                End If
            Else
                vinfo.errInfo = Func.ErrorMsg
                Return vinfo
            End If
        Catch ex As Exception
            vinfo.errInfo = "Excepion:" + ex.Message
            Return vinfo
        End Try
    End Function
End Class
