''' <summary>
''' Resolves a video page to the first .flv link in its source and URL-decodes it. The title is
''' taken from the address and the thumbnail is a fixed site logo, both set whatever the from
''' setting is. Failures are reported through errInfo.
''' </summary>
Module funnyjunk
    '原理：地址提升户easyhttp可用
    Public Function getInfo(ByVal url As String) As VideoInfo
        Dim vh As New VideoInfo
        Try
            Dim html As String = EasyHttp.Send(url)

            If html = "" Then
                vh.errInfo = ErrorMsg
                Return vh
            ElseIf html.StartsWith("Exception") Then
                vh.errInfo = html
                Return vh
            End If

            Dim Title As String = url
            If url.EndsWith("/") Then
                ' Trims one trailing slash so the last segment holds the title.
                Title = url.Substring(0, url.Length - 1)
            End If
            ' Plus signs become spaces, so ".../Funny+Cat/" gives the title "Funny Cat".
            Title = Title.Substring(Title.LastIndexOf("/") + 1).Replace("+", " ")
            If Title <> "" Then
                vh.Title = RemoveInvalidChars(Title)
            End If

            If ShowImage Then
                ' The thumbnail is always the same logo, because no image is read from the page.
                Dim urlI = "http://newmedia.funnyjunk.com/site/titles/funnyjunk.gif"
                If urlI <> "" Then
                    vh.urlImage = urlI
                    vh.Image = GetImage(urlI)
                End If
            End If

            Dim urlV As String = regGet(html, "http.*flv")
            If urlV <> "" Then
                ' Decoding turns escaped characters such as %2F back into their literal form
                ' before the link is stored.
                vh.urlVideo = UrlDecode(urlV)
                Return vh
            End If

            vh.errInfo = ErrorMsg
            Return vh
        Catch ex As Exception
            vh.errInfo = "Excepion:" & ex.Message
            Return vh
        End Try
    End Function
End Module
