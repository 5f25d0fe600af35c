''' <summary>
''' Resolves a page link into a VideoInfo. Both the thumbnail and the video link come from one
''' thumbnail match inside the page's h1 area. Title and image are filled only in download mode, and
''' the image only when ShowImage is set. The video link is derived on every call. Empty responses,
''' "Exception" responses and thrown exceptions all come back through errInfo.
''' </summary>
Module BoreMe

    Public Function GetInfo(ByVal url As String) As VideoInfo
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

            If from = FromType.Download Then
                Dim title As String = getTitle(src)
                If title <> "" Then
                    ' The page title is passed through RemoveInvalidChars before it is stored.
                    title = RemoveInvalidChars(title)
                    vidInfo.Title = title
                End If

                If ShowImage Then
                    Dim url2 As String = getUrl(regGet(src, "<h1>.*post_thumbs.*jpg"))
                    If url2 <> "" Then
                        vidInfo.urlImage = url2
                        vidInfo.Image = Tools.GetImage(url2)
                    End If
                End If
            End If

            ' This repeats the image search on purpose: the video link is built from the same
            ' thumbnail URL, so this step does not depend on ShowImage.
            Dim videoUrl As String = getUrl(regGet(src, "<h1>.*post_thumbs.*jpg"))
            If videoUrl <> "" Then
                ' A link such as …/post_thumbs/x.jpg becomes …/post_flv/x.flv. Every "jpg" in the
                ' string is replaced, not just the extension.
                videoUrl = videoUrl.Replace("post_thumbs", "post_flv").Replace("jpg", "flv").Trim
                vidInfo.urlVideo = videoUrl.Trim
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
