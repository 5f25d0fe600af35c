''' <summary>
''' Resolves a videa.hu page into a title, an optional og:image thumbnail and a static video
''' address. The video id is cut from the embedded flvplayer.swf link and appended to the site's
''' static video path. A missing id yields ErrorMsg, and exceptions come back as an Excepion:
''' message.
''' </summary>
Public Class videa_hu
    Shared Function getInfo(ByVal url As String) As VideoInfo

        Dim result As New VideoInfo

        Try
            Dim html As String = EasyHttp.Send(url)
            result.Title = getTitle(html)
            If ShowImage Then
                ' The thumbnail is the content of the og:image meta tag, and only this exact
                ' attribute order and spacing is found.
                Dim imageUrl As String = copyBetween(html, "property=""og:image"" content=""", """")
                If imageUrl <> "" Then
                    result.urlImage = imageUrl
                    result.Image = GetImage(imageUrl)
                End If
            End If

            ' The id is the f= value of the flvplayer.swf link, cut before ".0&amp;", so
            ' f=abc123.0&amp; gives abc123.
            Dim videoId As String = copyBetween(html, """/flvplayer.swf?f=", ".0&amp;")

            Dim urlVideo As String = ""
            ' An empty id means the flvplayer link was not on the page, which ends in ErrorMsg
            ' below.
            If videoId <> "" Then
                urlVideo = "http://videa.hu/static/video/" & videoId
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

End Class
