''' <summary>
''' Turns a video page address into a VideoInfo with a direct .flv link, plus a title and optional
''' thumbnail when the shared from setting is Download. The page is fetched once and cut down to the
''' player fragment running from "file=http" to the image jpg. Both the thumbnail and the video link
''' are read from that fragment. Failures are returned in errInfo instead of being raised.
''' </summary>
Module FunnyReign
    'http://www.funnyreign.com/video-109749-A-Monkey-And-Politicians-ARE-a-lot.html
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vh As New VideoInfo
        Try
            Dim html As String = EasyHttp.Send(url)
            ' An empty response maps to the shared ErrorMsg, while a response beginning with
            ' "Exception" is passed through unchanged as the error text.
            If html = "" Then
                vh.errInfo = ErrorMsg
                Return vh
            ElseIf html.StartsWith("Exception") Then
                vh.errInfo = html
                Return vh
            End If

            Dim tmpHtml As String = regGet(html, "file=http.*image=.*jpg")
            If from = FromType.Download Then
                Dim u As String = url
                If url.EndsWith("/") Then
                    ' Drops a trailing slash so the last segment isn't empty, so ".../a-lot.html/"
                    ' still yields "video-109749-A-Monkey-And-Politicians-ARE-a-lot.html", keeping
                    ' ".html".
                    u = url.Substring(0, url.LastIndexOf("/"))
                End If
                u = RemoveInvalidChars(u.Substring(u.LastIndexOf("/") + 1))
                If u <> "" Then
                    vh.Title = u
                End If

                If ShowImage Then
                    Dim img = regGet(tmpHtml, "image=http.*jpg").Replace("image=", "")
                    If img <> "" Then
                        vh.urlImage = img
                        vh.Image = GetImage(img)
                    End If
                End If
            End If

            ' The link is searched only inside the fragment, so if the fragment was not found this
            ' yields the ErrorMsg result.
            Dim tmp As String = regGet(tmpHtml, "http.*flv")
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
