Module eBaumsWorld

    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo
        Try
            url = url.Replace("/watch/", "/player/")
            Dim src As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            ' An empty response yields ErrorMsg, while a response starting with "Exception" is
            ' passed on as the error text.
            If src = "" Then
                vidInfo.errInfo = ErrorMsg
                Return vidInfo
            ElseIf src.StartsWith("Exception") Then
                vidInfo.errInfo = src
                Return vidInfo
            End If

            If from = FromType.Download Then
                Dim title As String = getTitle(src)
                If title <> "" Then vidInfo.Title = RemoveInvalidChars(title)

                If ShowImage Then
                    ' The thumbnail address is read from the <image> element of the player page.
                    Dim url2 As String = getUrl(regGet(src, "<image>.*</image>"))
                    If url2 <> "" Then
                        vidInfo.urlImage = url2
                        vidInfo.Image = Tools.GetImage(url2)
                    End If
                End If
            End If

            Dim videoUrl As String = getUrl(regGet(src, "<file>.*</file>"))
            If videoUrl <> "" Then
                vidInfo.urlVideo = videoUrl.Trim
                Return vidInfo
            End If

            ' The video address decides success: without it, errInfo is set even if the title and
            ' image were already filled.
            vidInfo.errInfo = ErrorMsg
            Return vidInfo
        Catch ex As Exception
            vidInfo.errInfo = "Excepion:" & ex.Message
            Return vidInfo
        End Try
    End Function
End Module
