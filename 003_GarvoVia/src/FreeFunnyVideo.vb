''' <summary>
''' Reads a .flv link from the fetched page and names the video after the last segment of the page
''' link. When ShowImage is set in download mode, the image is a fixed site logo rather than a
''' per-video thumbnail. Empty or "Exception" responses and thrown exceptions are reported through
''' errInfo.
''' </summary>
Module FreeFunnyVideo
    ' get video information from Download page
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo
        Try
            Dim src As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If src = "" Then
                vidInfo.errInfo = ErrorMsg
                Return vidInfo
            ElseIf src.StartsWith("Exception") Then
                vidInfo.errInfo = src
                Return vidInfo
            End If

            If from = FromType.Download Then
                ' For a link ending in /funny-cat.html, the title becomes funny-cat.
                Dim title As String = url.Substring(url.LastIndexOf("/") + 1).Replace(".html", "")
                If title <> "" Then
                    title = RemoveInvalidChars(title)
                Else
                    ' The page title is used only when the link ends in "/", which leaves the last
                    ' segment empty. In that case RemoveInvalidChars is not applied.
                    title = getTitle(src)
                End If
                vidInfo.Title = title

                If ShowImage Then
                    Dim url2 As String = "http://www.freefunnyvideo.org/css/ffv-logo.png"
                    If url2 <> "" Then
                        vidInfo.urlImage = url2
                        vidInfo.Image = Tools.GetImage(url2)
                    End If
                End If
            End If

            ' Three narrowing matches keep the absolute .flv link that follows a "url" marker. An
            ' empty result at any step leaves videoUrl empty.
            Dim videoUrl As String = regGet(src, "http.*flv")
            videoUrl = regGet(videoUrl, "url.*http.*flv")
            videoUrl = regGet(videoUrl, "http.*flv")
            If videoUrl <> "" Then
                vidInfo.urlVideo = videoUrl.Trim
                Return vidInfo
            End If
            vidInfo.errInfo = ErrorMsg
            Return vidInfo
        Catch ex As Exception
            vidInfo.errInfo = "Excepion:" & ex.Message
            Return vidInfo
        End Try
    End Function
End Module
