''' <summary>
''' Resolves a video page to the first .flv link in its source. In Download mode it also reads the
''' title from the title meta tag and, with ShowImage, the image_src thumbnail. Both meta values are
''' cleaned by removing quotes and then splitting at an "=" sign.
''' </summary>
Module funnyplace
    'http://www.funnyplace.com/video/?vidid=1582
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
                ' Quotes are removed first, so 'name="title" content="My Clip"' becomes
                ' "name=title content=My Clip".
                Dim u As String = regGet(html, "name=""title.*content.*""").Replace("""", "")
                If u <> "" Then
                    ' Taking what follows the last "=" leaves "My Clip". A title that itself
                    ' contains "=" keeps only its final part.
                    u = RemoveInvalidChars(u.Substring(u.LastIndexOf("=") + 1).Trim)
                    If u <> "" Then
                        vh.Title = u
                    End If
                End If
                If ShowImage Then
                    Dim img = regGet(html, "image_src.*http.*jpg").Replace("""", "")
                    If img <> "" Then
                        img = img.Substring(img.IndexOf("=") + 1).Trim
                        vh.urlImage = img
                        vh.Image = GetImage(img)
                    End If
                End If
            End If


            Dim tmp As String = ""

            tmp = regGet(html, "http.*flv")
            If tmp <> "" Then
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
