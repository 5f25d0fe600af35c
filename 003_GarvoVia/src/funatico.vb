''' <summary>
''' Pulls an encoded .flv link and an image_src thumbnail out of the fetched page. Each is cut after
''' the last double quote, and the video link is decoded. The title always comes from the page
''' link's last segment, whatever the value of from. Empty or "Exception" responses and thrown
''' exceptions are reported through errInfo.
''' </summary>
Module funatico

    Public Function getInfo(ByVal url As String) As VideoInfo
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

            Dim url2 As String = regGet(src, "flv.*http.*flv")

            ' For a link ending in /clip-name.html, the title becomes clip-name.
            Dim title As String = url.Substring(url.LastIndexOf("/") + 1).Replace(".html", "")
            If title <> "" Then vidInfo.Title = RemoveInvalidChars(title)

            If ShowImage Then
                Dim image As String = regGet(src, "image_src.*http.*jpg")
                If image <> "" Then
                    ' The match runs from "image_src" to "jpg". Only the text after its last
                    ' double quote is the image link.
                    image = image.Substring(image.LastIndexOf(""""c) + 1).Trim

                    vidInfo.urlImage = image
                    vidInfo.Image = Tools.GetImage(image)
                End If
            End If

            If url2 <> "" Then
                ' In the same way, only the text after the last quote of the "flv…flv" match is
                ' kept. It is then passed through UrlDecode before it is stored.
                url2 = url2.Substring(url2.LastIndexOf(""""c) + 1).Trim
                vidInfo.urlVideo = UrlDecode(url2)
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
