''' <summary>
''' Resolves a video page to a URL-decoded .flv link. It fills the title and, when ShowImage is set,
''' the thumbnail whatever the from setting is. Both links are cut out of attribute text by taking
''' what follows the last double quote in the match.
''' </summary>
Module funnyhub
    'http://www.funnyhub.com/funniest-animals-at-summit-zoo-in-wales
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

            Dim title As String = ""
            ' Searched before the title is built but used only at the end, after the thumbnail
            ' step.
            Dim urlV As String = regGet(html, "flv.*http.*flv")
            ' The title is the last path segment with ".html" removed, so the example address
            ' gives "funniest-animals-at-summit-zoo-in-wales".
            title = url.Substring(url.LastIndexOf("/") + 1).Replace(".html", "")
            If title <> "" Then
                vh.Title = RemoveInvalidChars(title)
            End If
            If ShowImage Then
                Dim urlI = regGet(html, "image_src.*http.*jpg")
                If urlI <> "" Then
                    urlI = urlI.Substring(urlI.LastIndexOf(""""c) + 1).Trim()
                    vh.urlImage = urlI
                    vh.Image = GetImage(urlI)
                End If
            End If
            If urlV <> "" Then
                urlV = urlV.Substring(urlV.LastIndexOf(""""c) + 1).Trim()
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
