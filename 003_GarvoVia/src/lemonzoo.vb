''' <summary>
''' Never fetches the page it is given. It finds a numeric content id among the address's path
''' segments and requests the site's player endpoint for that id instead. The .flv link is read from
''' that response. The title comes from the original address, and the thumbnail address is built
''' from the id. With no id, it returns ErrorMsg without any network call.
''' </summary>
Module Lemonzoo
    'http://www.lemonzoo.com/videos/pets/cat-testes-his-luddite-skills-on-new-technology-1128.html
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vh As New VideoInfo
        Try
            ' Computed before url is overwritten below, so the title reflects the page address
            ' rather than the endpoint.
            Dim Title As String = url.Substring(url.LastIndexOf("/") + 1).Replace(".html", "")

            Dim cid As String = ""
            Dim us() As String = url.Split("/"c)
            For Each u As String In us
                ' The first segment that IsNumeric accepts wins, e.g. ".../videos/1128/clip.html"
                ' gives cid "1128". A segment like "clip-1128.html" isn't numeric.
                If IsNumeric(u) Then
                    cid = u
                    Exit For
                End If
            Next

            Dim html As String = ""
            If cid <> "" Then
                ' Reassigns the parameter to the endpoint address, so any later use of url refers
                ' to the endpoint.
                url = "http://www.lemonzoo.com/playvideoNew.php?cid=" & cid
                html = EasyHttp.Send(url)
                If html = "" Then
                    vh.errInfo = ErrorMsg
                    Return vh
                ElseIf html.StartsWith("Exception") Then
                    vh.errInfo = html
                    Return vh
                End If
            Else
                vh.errInfo = ErrorMsg
                Return vh
            End If

            If from = FromType.Download Then
                If Title <> "" Then
                    Title = RemoveInvalidChars(Title)
                    vh.Title = Title
                End If
                If ShowImage Then
                    ' The thumbnail is derived from the id, so cid "1128" gives
                    ' ".../thumbs/1128_02.jpg" with no lookup needed.
                    Dim urlI = "http://www.lemonzoo.com/mediafiles/thumbs/" & cid & "_02.jpg"
                    If urlI <> "" Then
                        vh.urlImage = urlI
                        vh.Image = GetImage(urlI)
                    End If
                End If
            End If

            Dim urlV As String = regGet(html, "http.*flv")
            If urlV <> "" Then
                ' The link is trimmed, then URL-decoded.
                vh.urlVideo = UrlDecode(urlV.Trim)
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
