' Builds the media and thumbnail URLs directly from the first purely numeric segment of the page
' URL, without requesting the page. In download mode, the last path segment without ".html"
' becomes the title, and the thumbnail is loaded when images are shown.
Imports System.Web
Module aBum
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim video As New VideoInfo
        Try
            Dim realurl, name, image As String

            Dim id As String = ""
            ' e.g. ".../video/12345/some-name.html" splits on "/" and "12345" is the first numeric
            ' segment. With none, the call fails with "Video ID Error".
            Dim arry() As String = url.Split("/")
            For Each sitem As String In arry
                If IsNumeric(sitem) Then
                    id = sitem
                    Exit For
                End If

            Next

            If id = "" Then
                video.errInfo = "Video ID Error"
                Return video
            End If

            ' Substring starts at the last slash, so the leading "/" is still present when the
            ' text is passed to RemoveInvalidChars.
            name = Tools.RemoveInvalidChars(url.Substring(url.LastIndexOf("/")).Replace(".html", ""))
            realurl = "http://media.abum.com/video/src/" & id & ".flv"
            image = "http://var.media.abum.com/thumb/" & id & ".jpg"

            If from = FromType.Download Then
                If GarvoVia.ShowImage Then
                    If image <> "" Then
                        video.urlImage = image
                        video.Image = Tools.GetImage(image)
                    End If

                End If

                If name <> "" Then
                    video.Title = name
                End If
            End If

            If realurl <> "" Then
                ' The built URL is decoded before use, so escapes in the id become plain
                ' characters.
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
