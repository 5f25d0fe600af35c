' Resolves a Veoh page into a VideoInfo. When the page embeds a YouTube player, the whole job is
' handed to YouTube.GetInfo. Otherwise the title and og:image come from the page, a permalink id
' comes from meta tags, and Veoh's findByPermalink XML API supplies the stream address. Failures
' are reported through errInfo.
Imports System.Windows.Forms
Imports System.Xml

Module Veoh

    Public Function getInfo(ByVal url As String) As VideoInfo
        Dim info As New VideoInfo

        Try
            'get item id
            Dim html As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            ' The lazy match with its closing quote picks out just one quoted embed address. When
            ' one is found, its VideoInfo replaces everything built here.
            Dim youtubeUrl As String = Tools.regGet(html, """http://www.youtube.com/v/.*?""").Replace("""", "").Trim

            If Not youtubeUrl = "" Then
                info = YouTube.GetInfo(youtubeUrl)
                Return info
            End If

            'find title
            Dim title As String = Tools.getTitle(html)
            If Not title = "" Then
                info.Title = title
            End If


            'find image
            Dim imageUrl As String = Tools.getMetaValue("og:image", html)


            'find item id
            Dim itemIdStr As String = Tools.getMetaValue("item-id", html)
            ' When there is no item-id meta, the id comes from the permalinkId query parameter of
            ' the og:video address instead.
            If itemIdStr = "" Then
                Dim tempStr As String = Tools.getMetaValue("og:video", html)

                If Not tempStr = "" Then
                    Dim nvc As Collections.Hashtable = Tools.parseQueryString(New Uri(tempStr))
                    If nvc.ContainsKey("permalinkId") Then
                        itemIdStr = CType(nvc.Item("permalinkId"), String)
                    End If
                End If
            End If

            ' Without an id, the info goes back with at most a title and no errInfo set.
            If itemIdStr = "" Then
                Return info
            End If


            'find video url
            Dim apiUrl As String = String.Format("http://www.veoh.com/api/findByPermalink?permalink={0}", itemIdStr)
            Dim xmlResult As String = EasyHttp.Send(apiUrl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If xmlResult = "" Then
                info.errInfo = ErrorMsg
                Return info
            End If

            If xmlResult.StartsWith("Exception") Then
                info.errInfo = xmlResult
                Return info
            End If

            Dim doc As New XmlDocument
            ' Clearing the resolver stops the loader from fetching external DTDs or entities named
            ' in the response.
            doc.XmlResolver = Nothing
            doc.Load(Tools.GetStream(xmlResult))
            Dim videoListNode As XmlNode = doc.SelectSingleNode("/rsp/videoList")


            ' The image is attached only after the XML has loaded, so every early return above
            ' leaves no thumbnail.
            If ShowImage Then
                If Not imageUrl = "" Then
                    info.urlImage = imageUrl

                    info.Image = Tools.GetImage(imageUrl)

                End If
            End If

            Dim rtn As String = ""

            ' Attributes are tried in this order and the first one present wins, e.g. a video
            ' element with only previewUrl and ipodUrl yields previewUrl.
            For Each attribute As String In {"fullPreviewHashHighPath", "fullPreviewHashLowPath",
                                             "previewUrl", "ipodUrl"}
                If Not videoListNode("video").Attributes(attribute) Is Nothing Then
                    rtn = videoListNode("video").Attributes(attribute).Value.Trim
                    Exit For
                End If
            Next

            If rtn = "" Then
                info.errInfo = ErrorMsg
                Return info
            End If

            info.urlVideo = rtn

            Return info
        Catch ex As Exception
            info.errInfo = ex.Message
            Return info
        End Try
    End Function

End Module
