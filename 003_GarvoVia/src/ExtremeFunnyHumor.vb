''' <summary>
''' Scrapes a Windows Media video path from the page's "value" attribute and a thumbnail from a
''' table image. Both are relative paths, so the site root is prepended to each. The video is the
''' only result marked with the "wmv" extension; none of the other extractors here set ExtName.
''' Empty or "Exception" responses and thrown exceptions are reported through errInfo.
''' </summary>
Module ExtremeFunnyHumor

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
                    ' Only the text after the last "-" is kept, so "A - B - Clip" becomes "Clip".
                    title = title.Substring(title.LastIndexOf("-") + 1).Trim
                    vidInfo.Title = title
                End If

                If ShowImage Then
                    ' After the quotes are removed, a match like <td><img src=pics/a.jpg keeps
                    ' only pics/a.jpg, the text after the first "=".
                    Dim url2 As String = regGet(src, "<td><img.src=.*jpg").Replace("""", "")
                    If url2 <> "" Then
                        url2 = "http://www.extremefunnyhumor.com/" & url2.Substring(url2.IndexOf("=") + 1).Trim
                        vidInfo.urlImage = url2
                        vidInfo.Image = Tools.GetImage(url2)
                    End If
                End If
            End If

            Dim videoUrl As String = ""
            ' A match like value="clips/a.wmv loses its quotes and "value=", which leaves the
            ' relative path clips/a.wmv.
            videoUrl = regGet(src, "value.*wmv").Replace("""", "").Replace("value=", "")
            If videoUrl <> "" Then
                videoUrl = "http://www.extremefunnyhumor.com/" & videoUrl
                vidInfo.ExtName = "wmv"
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
