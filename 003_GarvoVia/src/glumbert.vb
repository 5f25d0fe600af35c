''' <summary>
''' Uses the last path segment of the page URL as the id for a player data request; the page itself
''' is never fetched. Title and jpg thumbnail come from that response only when Func.from is
''' Download. The video URL is matched first as 'http…flv&lt;' and then trimmed to end at 'flv'.
''' Because the match is greedy, it reaches the last 'flv&lt;' on that line.
''' </summary>
Module glumbert
    Public Function getInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo()

        Try

            'http://www.glumbert.com/system/player2/app/c.php?a=1262

            Dim id As String = url.Substring(url.LastIndexOf("/") + 1)
            Dim html As String = EasyHttp.Send("http://www.glumbert.com/system/player2/app/c.php?a=" + id, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If html = "" Then
                vidInfo.errInfo = Func.ErrorMsg
                Return vidInfo
            End If

            If html.StartsWith("Exception") Then
                vidInfo.errInfo = html
                Return vidInfo
            End If
            If Func.from = FromType.Download Then
                Dim title As String = Tools.getTitle(html)
                If title <> "" Then
                    vidInfo.Title = title
                End If
                If GarvoVia.ShowImage Then
                    Dim image As String = Tools.regGet(html, "http://.*.jpg")
                    If image <> "" Then
                        vidInfo.urlImage = image
                        vidInfo.Image = Tools.GetImage(image)
                    End If
                End If

            End If
            Dim file As String = Tools.regGet(html, "http.*flv<")
            file = Tools.regGet(file, "http.*flv")

            If file <> "" Then
                vidInfo.urlVideo = file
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
