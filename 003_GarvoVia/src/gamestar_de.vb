Public Class gamestar_de
    Public Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo()

        Try

            ' The pk comes from the URL, e.g. pk=554299 gives 554299. Without one, the result
            ' returns with no errInfo set.
            Dim pk As Object = Tools.regGet(Tools.regGet(url, "pk=\d+"), "\d+")
            If pk = "" Then
                Return vidInfo
            End If

            Dim html As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            ' This page supplies only the title. The media details come from getVideoData5 by pk.
            Dim title As String = Tools.getTitle(html)

            'http://www.gamestar.de/emb/getVideoData5.cfm?vid=554299&st=NaN&posm=854&posh=480
            html = EasyHttp.Send(String.Format("http://www.gamestar.de/emb/getVideoData5.cfm?vid={0}", pk), "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

            ' Each value is the text between the first pair of those tags in the data reply.
            Dim Image As String = Tools.copyBetween(html, "<image>", "</image>")
            Dim video_hq As String = Tools.copyBetween(html, "<file>", "</file>")

            If GarvoVia.ShowImage Then
                If Image <> "" Then
                    vidInfo.urlImage = Image
                    vidInfo.Image = Tools.GetImage(Image)
                End If
            End If

            If title <> "" Then
                vidInfo.Title = title
            End If

            If video_hq <> "" Then

                vidInfo.urlVideo = Tools.UrlDecode(video_hq)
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
