''' <summary>
''' Finds a relative .flv path in the fetched page and prefixes it with the site's host to form the
''' video link. In download mode it also takes the page title. When ShowImage is set, it builds a
''' thumbnail link by swapping the path's .flv for .jpg. Empty or "Exception" responses and thrown
''' exceptions are reported through errInfo.
''' </summary>
Module BullshitWorld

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

            ' Three narrowing matches cut the page text down to a path that starts with "/flv" and
            ' ends with "flv". If any step finds nothing, url2 ends up empty.
            Dim url2 As String = regGet(src, "&file=/flv.*flv")
            url2 = regGet(url2, "channel.*flv.*flv")
            url2 = regGet(url2, "/flv.*flv")

            If from = FromType.Download Then
                Dim title As String = getTitle(src)
                If title <> "" Then vidInfo.Title = title
                If ShowImage Then
                    ' The thumbnail is the video path with its extension swapped, under the same
                    ' host.
                    Dim Image As String = "http://www.bullshitworld.com" & url2.Replace(".flv", ".jpg")
                    If Image <> "" Then
                        vidInfo.urlImage = Image
                        vidInfo.Image = Tools.GetImage(Image)
                    End If
                End If
            End If

            If url2 <> "" Then
                url2 = "http://www.bullshitworld.com" & url2
                vidInfo.urlVideo = url2.Trim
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
