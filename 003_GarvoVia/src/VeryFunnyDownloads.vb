' Scrapes a page for the flv address passed to a player's addVariable call. In download mode it
' takes the title from the page and, when images are shown, a fixed banner image.
Imports System.Web
Module VeryFunnyDownloads
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim video As New VideoInfo
        Try
            Dim realurl As String
            Dim html As String
            html = EasyHttp.Send(url)
            If html = "" Then
                video.errInfo = ErrorMsg
                Return video
            ElseIf html.StartsWith("Exception") Then
                video.errInfo = html
                Return video
            End If

            If from = FromType.Download Then
                Dim title, image As String
                title = Tools.getTitle(html)
                If title <> "" Then
                    video.Title = title
                End If

                If GarvoVia.ShowImage Then
                    ' No per-video thumbnail is looked up; every video gets the same banner.
                    image = "http://www.veryfunnydownloads.com/funnyvideos/images/funnydownloadstitle.gif"
                    If image <> "" Then
                        video.urlImage = image
                        video.Image = Tools.GetImage(image)
                    End If

                End If


            End If
            ' The addVariable text mentioning flv and an http address is matched first and then
            ' passed to Tools.getUrl. An empty result sets errInfo to ErrorMsg.
            realurl = Tools.getUrl(Tools.regGet(html, "addVariable.*flv.*http.*"))
            If realurl <> "" Then
                video.urlVideo = realurl.Trim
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
