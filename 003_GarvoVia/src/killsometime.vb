''' <summary>
''' Resolves a video page whose player gives a site-relative .flv path, and turns that path into an
''' absolute link. The video path is found before the Download-mode title and thumbnail steps. It is
''' stored only at the end, so those steps run even when no video was found.
''' </summary>
Module KillSomeTime
    'http://www.killsometime.com/Ano_Funny_Video/Coconut_Bike_Fail/
    'http://www.killsometime.com/videos/2012/11/04/miley-cyrus-loses-control-dangles/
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

            Dim urlV As String = regGet(html, "file:.*flv")
            If urlV <> "" Then
                ' Keeps what follows the first single quote and prepends the site root, so "file:
                ' '/media/a.flv" becomes the root followed by "/media/a.flv".
                urlV = "http://www.killsometime.com" & urlV.Substring(urlV.IndexOf("'") + 1).Trim()
            End If

            If from = FromType.Download Then
                Dim u As String = getTitle(html)
                If u <> "" Then
                    vh.Title = u
                End If
                If ShowImage Then
                    ' The greedy tail takes the rest of the og:image match, and getUrl trims it to
                    ' the address.
                    Dim img = getUrl(regGet(html, "og:image.*http.*"))
                    If img <> "" Then
                        vh.urlImage = img
                        vh.Image = GetImage(img)
                    End If
                End If
            End If

            If urlV <> "" Then
                vh.urlVideo = urlV.Trim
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
