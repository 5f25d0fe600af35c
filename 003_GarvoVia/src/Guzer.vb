''' <summary>
''' Fetches a video page and reads a direct .flv link from the player fragment that runs from
''' "file=" through the image jpg. In Download mode it also fills the title from the page and, when
''' ShowImage is set, a thumbnail from the same fragment. Every failure path sets errInfo and
''' returns the same object.
''' </summary>
Module Guzer
    'http://www.guzer.com/771/Batman-Bieber-Version.html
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

            ' Both the thumbnail and the video link are taken from this narrowed text, not from
            ' the whole page.
            Dim tmpHtml As String = regGet(html, "file=.*flv.*image=.*jpg")
            If from = FromType.Download Then
                Dim t As String = getTitle(html)
                If t <> "" Then
                    vh.Title = t
                End If

                If ShowImage Then
                    Dim img = regGet(tmpHtml, "image=http.*jpg").Replace("image=", "")
                    If img <> "" Then
                        vh.urlImage = img
                        vh.Image = GetImage(img)
                    End If
                End If
            End If

            ' A non-empty match is treated as success; otherwise the ErrorMsg result below is
            ' returned.
            Dim tmp As String = regGet(tmpHtml, "http.*flv")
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
