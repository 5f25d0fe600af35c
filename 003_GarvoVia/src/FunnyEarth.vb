''' <summary>
''' Downloads a video page and fills a VideoInfo from it. Empty replies and replies starting with
''' "Exception" become errInfo. In download mode, the title comes from the URL and, optionally, a
''' thumbnail from the page. The video URL is regGet's "http.*flv" result, and any thrown error ends
''' in errInfo.
''' </summary>
Module FunnyEarth
    'http://www.funnyearth.com/Flash-Videos/The-man-what-to-do-about-hangover/default.asp?vsrc=1
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vh As New VideoInfo
        Try
            Dim html As String = EasyHttp.Send(url)
            ' Both failure replies return early, so only errInfo is set.
            If html = "" Then
                vh.errInfo = ErrorMsg
                Return vh
            ElseIf html.StartsWith("Exception") Then
                vh.errInfo = html
                Return vh
            End If

            If from = FromType.Download Then
                ' The title is the clip's folder, the segment before the fixed page name, cut at
                ' its last dot, e.g. ".../clip-name/default.asp?vsrc=1" gives "clip-name".
                Dim u As String = url.Substring(0, url.LastIndexOf("/"))
                u = u.Substring(u.LastIndexOf("/") + 1)
                If u <> "" Then
                    If u.Contains(".") Then
                        u = u.Substring(0, u.LastIndexOf("."))
                    End If
                    vh.Title = RemoveInvalidChars(u)
                End If
                If ShowImage Then
                    ' The first regGet narrows the page to text around "videothumbnail", and the
                    ' second keeps the part from "http" to "jpg".
                    Dim img = regGet(html, "videothumbnail.*http.*jpg")
                    img = regGet(img, "http.*jpg")
                    If img <> "" Then
                        vh.urlImage = img
                        vh.Image = GetImage(img)
                    End If
                End If
            End If

            Dim tmp = regGet(html, "http.*flv")
            If tmp <> "" Then
                vh.urlVideo = tmp.Trim
                Return vh
            End If

            vh.errInfo = ErrorMsg
            Return vh
        Catch ex As Exception
            ' The fields set before the throw stay in the returned VideoInfo.
            vh.errInfo = "Excepion:" & ex.Message
            Return vh
        End Try
    End Function
End Module
