' Resolves a tv2.hu page in three requests. The page yields a playlist address, the playlist
' yields a further address ending in flv, and that response is searched again for the final flv
' stream. Title and thumbnail come from the first page and are only filled in FromType.Download
' mode.
Imports System.Windows.Forms

Module tv2_hu

    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim info As New VideoInfo

        Try
            Dim html As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

            If html = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf html.StartsWith("Exception") Then
                info.errInfo = html
                Return info
            End If

            Dim title As String = Tools.getTitle(html)
            Dim pageHtml As String = html
            ' getUrl extracts the address from the single-quoted playlistURL assignment. If none
            ' is found, the request below fails and is reported through errInfo.
            Dim playlistUrl As String = Tools.getUrl(Tools.regGet(html, "playlistURL.*'http.*'"))

            ' From here on, html holds the playlist; the image search below reads the page kept in
            ' pageHtml.
            html = EasyHttp.Send(playlistUrl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

            If html = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf html.StartsWith("Exception") Then
                info.errInfo = html
                Return info
            End If


            ' The title was captured before html was overwritten, so it still comes from the page
            ' and not from the playlist.
            If from = FromType.Download Then

                If Not title = "" Then
                    info.Title = title
                End If

                If ShowImage Then
                    Dim pattern As String

                    'find image url from html
                    pattern = "image_src.*http.*jpg"
                    Dim imageUrl As String = Tools.getUrl(Tools.regGet(pageHtml, pattern))
                    If Not imageUrl = "" Then

                        info.urlImage = imageUrl

                        info.Image = Tools.GetImage(imageUrl)

                    End If
                End If

            End If

            ' The first flv address in the playlist is itself fetched. Its response is not checked
            ' for "" or "Exception" like the earlier ones; a failed fetch simply yields no second
            ' match and so ErrorMsg.
            Dim xmlurl As String = Tools.regGet(html, "http.*flv")

            Dim xmlhtml As String = EasyHttp.Send(xmlurl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            xmlurl = Tools.regGet(xmlhtml, "http.*flv")

            If Not xmlurl = "" Then
                info.urlVideo = xmlurl
                Return info
            Else
                info.errInfo = ErrorMsg
            End If

            Return info

        Catch ex As Exception
            info.errInfo = "Exception:" & ex.Message
            Return info
        End Try

    End Function

End Module
