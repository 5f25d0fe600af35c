' Resolves a page into an flv8 URL using two requests. A cid is scraped from the page:
' URL-decoded, cut at the first "&", with "cid=" removed. It is then sent to a player XML service,
' and the video element whose crypId equals the cid supplies title, thumbnail and media URL. If no
' element matches, the media URL stays empty and errInfo is set.
Imports System.IO
Imports System.Xml
Imports System.Web
Module Yikers
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim video As New VideoInfo
        Try
            Dim realurl As String
            Dim html, cid As String
            html = EasyHttp.Send(url)

            '<a href="http://www.yikers.com/media/337/Have-a-Bite-#.html?cid=86%26theme_id=1">Have A Bite #</a>
            '<a href="http://www.yikers.com/media/642/Disney-Starts-Designing-iPods!.html?cid=86">Disney Starts Designing iPods</a>
            'http://www.yikers.com/media/645/Flash-Mob---Ninja-Ding.html?cid=104
            'http://www.yikers.com/media/467/Camp-Fire-Rebel.html
            'http://www.yikers.com/media/466.html
            cid = Tools.UrlDecode(Tools.regGet(html, "cid.*%"))
            Dim ss() As String
            ' Decoding comes first so %26 becomes "&" for the split, e.g. "cid=86&theme_id=1"
            ' splits off "cid=86", which leaves "86".
            ss = cid.Split("&")
            cid = ss(0).Replace("cid=", "")

            html = EasyHttp.Send("http://www.yikers.com/flash/play_flash_xml.php?cid=" & cid)
            If html = "" Then
                video.errInfo = ErrorMsg
                Return video
            ElseIf html.StartsWith("Exception") Then
                video.errInfo = html
                Return video
            End If

            Dim ms As MemoryStream
            Dim xmldoc As XmlDocument
            Dim nodes As XmlNodeList
            ms = New MemoryStream(System.Text.Encoding.Default.GetBytes(html))
            xmldoc = New XmlDocument
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(ms)
            nodes = xmldoc.SelectNodes("/flvplayer/video_playlist/video")
            Dim title, image, fv As String
            title = "" : image = "" : fv = ""
            For Each cn As XmlNode In nodes
                ' An element lacking a crypId, title, thumbnail or flv8 child throws, and the
                ' outer Catch reports it.
                Dim gid As String = cn("crypId").InnerText.Trim
                If gid = cid Then
                    title = Tools.RemoveInvalidChars(cn("title").InnerText.Trim)
                    If title <> "" Then video.Title = title
                    image = cn("thumbnail").InnerText.Trim
                    fv = cn("flv8").InnerText.Trim
                    Exit For
                End If
            Next

            ' In download mode without a playlist title, the title comes from the URL's last
            ' segment minus its extension, e.g. Camp-Fire-Rebel.html gives Camp-Fire-Rebel. A
            ' segment with no dot makes Substring throw, which is reported as an error.
            If from = FromType.Download Then
                Dim name As String
                name = url.Substring(url.LastIndexOf("/") + 1)
                name = Tools.RemoveInvalidChars(name.Substring(0, name.LastIndexOf(".")))
                ' The name taken from the URL fills in only when the playlist gave no title.
                If name <> "" AndAlso title = "" Then
                    video.Title = name
                End If

                ' The thumbnail is loaded only in download mode, even though the playlist lookup
                ' runs in every mode.
                If GarvoVia.ShowImage Then
                    If image <> "" Then
                        video.urlImage = image
                        video.Image = Tools.GetImage(image)
                    End If


                End If
            End If
            realurl = fv
            If realurl <> "" Then
                video.urlVideo = realurl.Trim
                Return video
            Else
                video.errInfo = ErrorMsg
                Return video
            End If
        Catch ex As Exception
            video.errInfo = "Excepion:" & ex.Message
            Return video
        End Try
    End Function

End Module
