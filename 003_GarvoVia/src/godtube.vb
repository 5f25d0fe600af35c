''' <summary>
''' Fetches the watch page for its title and its og:image thumbnail, then finds the media XML link
''' on it and takes the 'v=' value. The XML response is searched for 'file=' and a path ending in
''' that value in lower case, any one character and an extension. The path without 'file=' is
''' URL-decoded as the video URL. For v=7TCKWKI3 the path must end in '7tckwki3' plus one character
''' and an extension. No match or any exception sets errInfo.
''' </summary>
Module godtube
    Public Function getInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo()

        Try

            Dim html As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            'http://www.godtube.com/watch/?v=7TCKWKI3

            'http://www.godtube.com/media/xml/?v=7TCKWKI3

            If html = "" Then
                vidInfo.errInfo = Func.ErrorMsg
                Return vidInfo
            End If

            If html.StartsWith("Exception") Then
                vidInfo.errInfo = html
                Return vidInfo
            End If

            Dim img As String = ""

            Dim title As String = Tools.getTitle(html)
            If GarvoVia.ShowImage Then
                'image
                img = Tools.getUrl(Tools.regGet(html, "og:image.*content=.*"))
                If img <> "" Then
                    vidInfo.urlImage = img
                    vidInfo.Image = Tools.GetImage(img)
                End If
            End If
            If title <> "" Then
                vidInfo.Title = title
            End If

            Dim url2 As String = ""

            Dim xmlUrl As String = Tools.regGet(html, "http://www\.godtube\.com/media/xml/\?v=[\S]+").Replace("""", "").Trim()
            Dim v As String = Tools.regGet(xmlUrl, "v=.*").Replace("v=", "")

            html = EasyHttp.Send(xmlUrl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")



            url2 = Tools.regGet(html, String.Format("file=[\w\/\:\d\._]+{0}.[\w\d]+", v.ToLower())).Replace("file=", "")

            If url2 <> "" Then
                vidInfo.urlVideo = Tools.UrlDecode(url2)

                Return vidInfo
            End If
            vidInfo.errInfo = Func.ErrorMsg
            Return vidInfo
        Catch ex As Exception
            vidInfo.errInfo = "Excepion:" + ex.Message
            Return vidInfo
        End Try
    End Function
End Module
