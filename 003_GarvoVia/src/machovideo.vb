''' <summary>
''' Resolves a video page to the .flv link in its player's file parameter. In Download mode it also
''' reads the page title and an image link. The thumbnail and the video each use two regex passes: a
''' wider pattern anchored on a keyword finds the right spot, and a second pass keeps just the http
''' address.
''' </summary>
Module MachoVideo
    'http://www.machovideo.com/2012/02/20/great-jump-over-bar/
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vh As New VideoInfo
        Try
            Dim html As String = EasyHttp.Send(url)
            If html = "" Then
                vh.errInfo = ErrorMsg
                Return vh
            ElseIf html.StartsWith("Exception") Then
                vh.errInfo = html
                Return vh
            End If

            If from = FromType.Download Then
                Dim Title As String = getTitle(html)
                If Title <> "" Then
                    Title = RemoveInvalidChars(Title)
                    vh.Title = Title
                End If
                If ShowImage Then
                    ' The "image" anchor limits the search to the text near the image keyword. The
                    ' next pass removes the leading keyword text.
                    Dim img = regGet(html, "image.*http.*jpg")
                    If img <> "" Then
                        img = regGet(img, "http.*jpg")
                        vh.urlImage = img
                        vh.Image = GetImage(img)
                    End If
                End If
            End If

            Dim tmp As String = regGet(html, "file.*http.*flv")
            If tmp <> "" Then
                tmp = regGet(tmp, "http.*flv")
                vh.urlVideo = tmp.Trim
                Return vh
            End If

            vh.errInfo = ErrorMsg
            Return vh
        Catch ex As Exception
            vh.errInfo = "Excepion:" & ex.Message
            Return vh
        End Try
    End Function
End Module
