Imports System.Web
''' <summary>
''' Builds a VideoInfo for one page address by checking that it carries an i= id, fetching the page,
''' and pulling the title, thumbnail and direct video address from its text. Every failure is
''' reported through errInfo instead of being thrown, so callers check errInfo.
''' </summary>
Class liveleak

    Public Shared Function GetInfo(url As String) As VideoInfo
        Dim vinfo As New VideoInfo()

        Try
            ' Example: view?i=757_1364311680 gives 757_1364311680. The id only serves to reject
            ' addresses without it; the full address is fetched.
            Dim id As String = Tools.regGet(url, "i=[\w_]+").Replace("i=", "").Trim()
            If id = "" Then
                vinfo.errInfo = "Invalid video URL, for example http://www.liveleak.com/view?i=757_1364311680"
                Return vinfo
            End If

            Dim s As String = EasyHttp.Send(url)
            ' An empty reply is reported with the shared Func.ErrorMsg text.
            If s = "" Then
                vinfo.errInfo = Func.ErrorMsg
                Return vinfo
            End If
            ' A reply starting with "Exception" is treated as error text and passed through as is.
            If s.StartsWith("Exception") Then
                vinfo.errInfo = s
                Return vinfo
            End If


            Dim title As String = Tools.getTitle(s)
            If title <> "" Then
                vinfo.Title = title
            End If
            ' The og:image line holds the thumbnail.
            Dim imgUrl As String = Tools.getUrl(Tools.regGet(s, "og:image.*"))
            ' The video is the first quoted http address after "file:".
            Dim urlVideo As String = Tools.getUrl(Tools.regGet(s, "file:\s+""http.*?"""))

            ' The thumbnail is downloaded only when GarvoVia.ShowImage is on.
            If GarvoVia.ShowImage Then
                If imgUrl <> "" Then
                    vinfo.urlImage = imgUrl
                    vinfo.Image = Tools.GetImage(imgUrl)
                End If
            End If

            If (urlVideo <> "") Then
                vinfo.urlVideo = urlVideo.Trim()
                Return vinfo
            End If
            ' Title and image may already be filled even though no video address was found.
            vinfo.errInfo = Func.ErrorMsg
            Return vinfo
        Catch ex As Exception
            vinfo.errInfo = "Excepion:" + ex.Message
            Return vinfo
        End Try
    End Function
End Class
