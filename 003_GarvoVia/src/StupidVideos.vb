' Builds an flv URL from the id after the "#" in the page URL, e.g. id "abcdef12" gives the path
' /ab/cd/ef/abcdef12.flv under the fixed prefix. Before that, it fetches the page, finds the RSS
' playlist address in it, and searches the feed items for a guid equal to the id to fill in title
' and thumbnail. The media URL is built whether or not a matching item is found.
Imports System.IO
Imports System.Xml
Imports System.Web
Module StupidVideos
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim video As New VideoInfo
        Try
            Dim realurl, key1, key2, key3 As String
            Dim html As String
            ' The id is required: a URL without "#" carries no id, so the call fails early.
            If Not url.Contains("#") Then
                video.errInfo = ErrorMsg
                Return video
            End If
            Dim id As String
            id = url.Substring(url.LastIndexOf("#") + 1)
            html = EasyHttp.Send(url)
            If html = "" Then
                video.errInfo = ErrorMsg
                Return video
            ElseIf html.StartsWith("Exception") Then
                video.errInfo = html
                Return video
            End If

            Dim title, image As String
            Dim xmlurl As String
            title = ""
            image = ""
            ' Takes the playlist text up to a single quote, drops the quotes, and then keeps the
            ' part from "http" onward as the RSS address.
            xmlurl = Tools.regGet(html, "playlist.*rss.*'").Replace(Chr(39), "")
            xmlurl = Tools.regGet(xmlurl, "http.*")
            ' Ampersands are removed before parsing because a bare & makes the XML unparseable.
            ' This also changes any addresses inside the feed.
            html = EasyHttp.Send(xmlurl).Replace("&", "")
            Dim ms As New MemoryStream(System.Text.Encoding.Default.GetBytes(html))
            Dim xmldoc As New XmlDocument
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(ms)
            Dim nodes As XmlNodeList = xmldoc.SelectNodes("/rss/channel/item")
            For Each cn As XmlNode In nodes
                Dim gid As String = cn("guid").InnerText.Trim
                If gid = id Then
                    title = cn("title").InnerText.Trim
                    image = cn("enclosure").Attributes("url").Value.Trim

                    If title <> "" Then
                        video.Title = title
                    End If

                    If GarvoVia.ShowImage Then
                        ' A feed item with an empty enclosure URL falls back to the fixed logo
                        ' image.
                        If image = "" Then
                            image = "http://www.stupidvideos.com/images/modules/feed_logo.jpg"
                        End If
                        video.urlImage = image
                        video.Image = Tools.GetImage(image)
                    End If

                    Exit For
                End If
            Next

            ' An id shorter than six characters makes Substring throw, and the outer Catch turns
            ' that into errInfo.
            key1 = id.Substring(0, 2)
            key2 = id.Substring(2, 2)
            key3 = id.Substring(4, 2)
            realurl = "http://videos.stupidvideos.com/2/00/" & key1 & "/" & key2 & "/" & key3 & "/" & id & ".flv"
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
