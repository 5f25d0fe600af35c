''' <summary>
''' Scrapes a euronews page for its title, its og:image thumbnail and the quoted 'videofile:' value.
''' The video URL is the fixed video host plus that value, a dot, and the value's first run of word
''' characters as extension; a value 'abc/clip' gets extension 'abc'. A missing value or any
''' exception is reported in errInfo.
''' </summary>
Public Class euronews_net
    Public Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo()

        Try
            Dim html As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            Dim title As String = Tools.getTitle(html)

            Dim image As String = Tools.getUrl(Tools.regGet(html, "property=.og:image.*content=.*http.*"))

            Dim video As String = Tools.copyBetween(Tools.regGet(html, "videofile:"".*?"""), """", """")

            If GarvoVia.ShowImage Then
                If image <> "" Then
                    vidInfo.urlImage = image
                    vidInfo.Image = Tools.GetImage(image)
                End If
            End If

            If title <> "" Then
                vidInfo.Title = title
            End If

            If video <> "" Then

                Dim extension As String = Tools.regGet(video, "\w+").Trim
                video = "http://video.euronews.net/" + video + "." + extension

                vidInfo.urlVideo = Tools.UrlDecode(video)
                Return vidInfo
            End If
            vidInfo.errInfo = Func.ErrorMsg
            Return vidInfo

        Catch ex As Exception
            vidInfo.errInfo = "Excepion:" + ex.Message
            Return vidInfo
        End Try

    End Function

End Class
