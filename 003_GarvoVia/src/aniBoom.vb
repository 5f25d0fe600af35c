' Takes a 4 to 10 digit movie id from the URL and fetches the page for its title. It then queries
' an animation details handler with the id. The handler's reply is URL-decoded and read as
' key=value text, from which the preview image and the flv address are cut out up to the next "&".
Imports System.Web
Module aniBoom
    Public Function getInfo(ByVal url As String) As VideoInfo
        Dim video As New VideoInfo
        Try
            Dim realurl As String
            Dim html As String
            Dim image, title, vid, url2 As String

            ' The first run of 4 to 10 digits in the URL is taken as the id. With none, an empty
            ' VideoInfo is returned without errInfo.
            vid = Tools.regGet(url, "\d{4,10}")
            If vid = "" Then
                Return video
            End If

            html = EasyHttp.Send(url)
            If html = "" Then
                video.errInfo = ErrorMsg
                Return video
            End If

            If html.StartsWith("Exception") Then
                video.errInfo = html
                Return video
            End If

            title = Tools.getTitle(html)
            If title <> "" Then
                video.Title = title

            End If

            url2 = String.Format("http://www.aniboom.com/animations/player/handlers/animationDetails.aspx?mode=&movieid={0}", vid)
            html = EasyHttp.Send(url2)
            ' An empty details reply returns what has been gathered so far, possibly just a title,
            ' with no errInfo set.
            If html <> "" Then
                html = Tools.UrlDecode(html)
            Else
                Return video
            End If


            image = Tools.copyBetween(Tools.regGet(html, "preview=http.*?&"), "preview=", "&")
            If GarvoVia.ShowImage Then
                If image <> "" Then
                    video.urlImage = image
                    video.Image = Tools.GetImage(image)
                End If

            End If

            realurl = Tools.copyBetween(Tools.regGet(html, "flv=http.*?&"), "flv=", "&")

            If realurl <> "" Then
                video.urlVideo = Tools.UrlDecode(realurl)
                Return video
            Else
                video.errInfo = ErrorMsg
                Return video
            End If
        Catch ex As Exception
            video.errInfo = "Excepion:" & ex.Message
            Return video
        End Try
    End Function

End Module
