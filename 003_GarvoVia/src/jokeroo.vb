''' <summary>
''' Resolves a video page to a long tokenised link found in its source. It sets the title from the
''' address and the thumbnail from the og:image meta tag whatever the from setting is. getUrl
''' extracts the address from each regex match before it is stored.
''' </summary>
Module Jokeroo
    'http://www.jokeroo.com/funny-animal-wth-ice-cream.html
    Public Function GetInfo(ByVal url As String) As VideoInfo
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

            Dim Title As String = url.Substring(url.LastIndexOf("/") + 1)
            If Title <> "" Then
                ' Removing ".html" turns "funny-animal-wth-ice-cream.html" into
                ' "funny-animal-wth-ice-cream".
                Title = RemoveInvalidChars(Title.Replace(".html", ""))
                vh.Title = Title
            End If

            If ShowImage Then
                Dim urlI = getUrl(regGet(html, "<meta property=""og:image"".*?>"))
                If urlI <> "" Then
                    vh.urlImage = urlI
                    vh.Image = GetImage(urlI)
                End If
            End If

            ' The match must begin with a quote followed by http and end in a run of 150 to 200
            ' word characters, which excludes short links elsewhere on the page.
            Dim tmp As String = getUrl(regGet(html, """http.*\w{150,200}"))
            If tmp <> "" Then
                vh.urlVideo = tmp.Trim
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
