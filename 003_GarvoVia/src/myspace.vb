''' <summary>
''' Turns a page address into a video address by way of an RSS feed. The first run of 5 to 20 digits
''' after a "/" becomes the videoID query value. The feed supplies the title, an optional thumbnail
''' from the first line mentioning thumbnail, and the video from the first media:content url
''' attribute. A missing video address yields ErrorMsg even when a title was found.
''' </summary>
Class myspace

    Public Shared Function getInfo(url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim sPage As String
            Dim title As String
            Dim urlImage As String
            Dim urlVideo As String

            ' Without such digits the id is empty, and the feed is still requested with an empty
            ' videoID.
            Dim videoId As String = Tools.regGet(Tools.regGet(url, "\/\d{5,20}"), "\d+")
            url = String.Format("http://mediaservices.myspace.com/services/rss.ashx?type=video&videoID={0}", videoId)

            sPage = EasyHttp.[Send](url)
            If sPage = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf sPage.StartsWith("Exception") Then
                info.errInfo = sPage
                Return info
            End If

            title = Tools.getTitle(sPage)
            If Not title = "" Then
                info.Title = title
            End If

            If ShowImage Then
                urlImage = Tools.getUrl(Tools.regGet(sPage, "thumbnail.*"))
                If Not urlImage = "" Then
                    info.urlImage = urlImage
                    info.Image = Tools.GetImage(urlImage)
                End If
            End If

            urlVideo = Tools.getUrl(Tools.regGet(sPage, "media:content\s+url=.*"))
            If Not urlVideo = "" Then
                info.urlVideo = urlVideo
                Return info
            End If

            info.errInfo = ErrorMsg
            Return info
        Catch ex As Exception
            info.errInfo = "Excepion:" & ex.Message
            Return info
        End Try
    End Function
End Class
