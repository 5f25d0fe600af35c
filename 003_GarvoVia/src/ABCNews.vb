' Resolves a video page URL into a direct media URL, a title and a thumbnail. The numeric id after
' the last hyphen of the path is sent to a playlist service. The XML reply is searched for the
' clip whose video id matches, and that clip's progurl becomes the media URL. Failures, including
' thrown exceptions, come back through errInfo on the returned VideoInfo rather than as
' exceptions.
Imports System.IO
Imports System.Xml
Imports System.Web
Imports System.Net
Module ABCNews
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim video As New VideoInfo
        Try
            Dim realurl, html, link As String
            Dim infos As Uri
            Dim cids As String
            infos = New Uri(url)
            link = infos.AbsolutePath
            ' Keeps the text after the last hyphen, e.g. a path ending "-12345" gives "12345".
            ' With no hyphen, LastIndexOf returns -1, so the whole path is kept and then fails
            ' IsNumeric.
            cids = link.Substring(link.LastIndexOf("-") + 1)
            If Not IsNumeric(cids) Then
                video.errInfo = "Video ID Error"
                Return video
            End If

            html = EasyHttp.Send("http://abcnews.go.com/widgets/mediaplayer/premiumPlayerPlaylist?playerSelector=large&cid=undefined&mid=" & cids)
            ' An empty reply is treated as a failed request, and a reply starting with "Exception"
            ' is passed on as the error text.
            If html = "" Then
                video.errInfo = ErrorMsg
                Return video
            ElseIf html.StartsWith("Exception") Then
                video.errInfo = html
                Return video
            End If

            Dim ms As Stream
            Dim xmldoc As XmlDocument
            Dim nodes As XmlNodeList
            ms = Tools.GetStream(html)
            xmldoc = New XmlDocument
            ' With no resolver, the parser does not fetch external DTDs or entities named in the
            ' reply.
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(ms)
            nodes = xmldoc.SelectNodes("/fsp/playlist/channel/clip")
            Dim title, image, progurl As String
            title = "" : progurl = "" : image = ""
            For Each cn As XmlNode In nodes
                Dim n1 As XmlNode = cn.SelectSingleNode("video")
                ' Only the clip whose video id equals the requested id is used. A clip with no
                ' video child or a missing attribute throws, which ends in the outer Catch.
                If cids = n1.Attributes("id").Value.Trim Then
                    progurl = n1.Attributes("progurl").Value.Trim

                    title = Tools.RemoveInvalidChars(cn.Attributes("title").Value.Trim)
                    image = cn.Attributes("image").Value.Trim
                    Exit For
                End If
            Next
            realurl = progurl

            If title <> "" Then
                video.Title = title
            End If
            If GarvoVia.ShowImage Then
                If image <> "" Then
                    video.urlImage = image
                    video.Image = Tools.GetImage(image)
                End If

            End If

            If realurl <> "" Then
                video.urlVideo = realurl
                Try

                    Using res As HttpWebResponse = EasyHttp.GetWebResponse(realurl)
                        If res IsNot Nothing Then
                            ' An Accepted status returns at once. Any other status falls through
                            ' with the URL unchanged.
                            If res.StatusCode = System.Net.HttpStatusCode.Accepted Then
                                Return video
                            End If
                        End If
                    End Using

                Catch ex As Exception
                    ' If probing the URL throws, a .flv ending becomes .mp4 and a .mp4 ending
                    ' becomes .flv before the URL is stored. Replace changes every occurrence in
                    ' the string, not just the ending.
                    If realurl.EndsWith(".flv") Then
                        realurl = realurl.Replace(".flv", ".mp4")
                    ElseIf realurl.EndsWith(".mp4") Then
                        realurl = realurl.Replace(".mp4", ".flv")
                    End If
                End Try
                video.urlVideo = realurl
                Return video
            Else
                video.errInfo = ErrorMsg
                Return video
            End If
        Catch ex As Exception
            video.errInfo = "Exception:" & ex.Message
            Return video
        End Try
    End Function

End Module
