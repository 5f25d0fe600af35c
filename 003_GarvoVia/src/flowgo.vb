''' <summary>
''' Takes the title from the URL's last path segment without '.html', then looks in the page for FLV
''' data. Only when some 'http…flv' text exists is the 'demand_preroll_source' run split on '&amp;'.
''' The first piece containing http and png or jpg becomes the thumbnail, and the first containing
''' http and flv gives the video URL from after its first '='. That value is URL-decoded twice
''' before being returned. If no such piece is found, errInfo is set.
''' </summary>
Module flowgo
    Public Function getInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo()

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
            Dim thumbnailUrl As String = ""

            'now we try to get the video url
            Dim file As String = ""
            Dim title As String = ""
            title = Tools.RemoveInvalidChars(url.Substring(url.LastIndexOf("/") + 1).Replace(".html", ""))
            If title <> "" Then
                vidInfo.Title = title
            End If

            Dim flv As String = Tools.UrlDecode(Tools.regGet(html, "http.*flv"))
            If flv <> "" Then
                'check img file
                Dim sList As String = Tools.regGet(html, "demand_preroll_source.*flv")
                For Each s As String In sList.Split("&"c)
                    If s.Contains("http") And s.Contains("png") OrElse (s.Contains("http") And s.Contains("jpg")) Then
                        If thumbnailUrl = "" Then
                            thumbnailUrl = Tools.getUrl(s)
                            vidInfo.urlImage = thumbnailUrl
                            vidInfo.Image = Tools.GetImage(thumbnailUrl)
                        End If
                    End If
                    If s.Contains("http") And s.Contains("flv") Then
                        If file = "" Then
                            file = Tools.UrlDecode(s.Substring(s.IndexOf("=") + 1))
                        End If
                    End If
                Next
            End If

            If file <> "" Then
                vidInfo.urlVideo = Tools.UrlDecode(file)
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
