''' <summary>
''' Resolves a page that either embeds a YouTube player or links an FLV file. If an embed block
''' holds a youtube.com/v/ link, its last path segment becomes a watch URL, and YouTube.GetInfo's
''' result is returned as is, without this page's title or image. Otherwise the title comes from the
''' page and the thumbnail from an 'image_src' jpg when images are shown. The video URL comes from
''' the 'entry_video' FLV link, URL-decoded and stripped of backslashes. An empty page, an
''' 'Exception' response or no FLV sets errInfo.
''' </summary>
Module Gb13
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo()

        Dim ret As String = ""

        Dim title As String = ""
        Dim img As String = ""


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


            'get embed's youtube link
            Dim s As String = Tools.regGet(html, "<embed[\s\S]+?</embed>")
            If s <> "" Then
                Dim y_url As String = Tools.regGet(s, "http://.*youtube.com/v/[\w\-_]+")
                If y_url <> "" Then
                    Dim arr() As String = y_url.Split("/"c)
                    Dim y_v As String = arr(arr.Length - 1)
                    Dim newurl As String = "http://www.youtube.com/watch?v=" + y_v
                    vidInfo = YouTube.GetInfo(newurl)
                    Return vidInfo
                End If
            End If
            'title
            title = Tools.getTitle(html)
            If title <> "" Then
                vidInfo.Title = title
            End If

            'image
            If GarvoVia.ShowImage Then
                img = Tools.regGet(html, "image_src.*http.*jpg")
                If img <> "" Then
                    img = Tools.getUrl(img)
                    vidInfo.urlImage = img
                    vidInfo.Image = Tools.GetImage(img)
                End If
            End If

            'flv
            ret = Tools.getUrl(Tools.UrlDecode(Tools.regGet(html, "entry_video.*rel=.*http.*flv")).Replace("\", ""))
            If ret <> "" Then
                vidInfo.urlVideo = ret
                Return vidInfo
            End If

            vidInfo.errInfo = Func.ErrorMsg
            Return vidInfo

        Catch ex As Exception
            vidInfo.errInfo = "Exception:" + ex.Message
            Return vidInfo
        End Try
    End Function
End Module
