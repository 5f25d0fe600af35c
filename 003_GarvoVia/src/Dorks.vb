''' <summary>
''' Takes the first absolute .flv link found in the fetched page as the video. In download mode it
''' also trims the page title. When ShowImage is set, the thumbnail link is derived from the video
''' link's path. Empty or "Exception" responses and thrown exceptions are reported through errInfo.
''' </summary>
Module Dorks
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

            Dim url2 As String = regGet(src, "http.*flv")
            If from = FromType.Download Then
                Dim title As String = getTitle(src)
                If title <> "" Then
                    ' Everything up to and including the first "-" is dropped, so "Site - Clip"
                    ' becomes "Clip". With no "-", IndexOf gives -1 and the whole title is kept.
                    title = title.Substring(title.IndexOf("-") + 1).Trim
                    vidInfo.Title = title
                End If

                If ShowImage Then
                    Dim u As String
                    If url2 <> "" Then
                        ' A link like …/flv/x.flv maps to …/thumb/x.jpg. The thumbnail is only
                        ' attempted when a video link was found.
                        u = url2.Replace("/flv/", "/thumb/").Replace(".flv", ".jpg")
                        If u <> "" Then
                            vidInfo.urlImage = u
                            vidInfo.Image = Tools.GetImage(u)
                        End If
                    End If
                End If
            End If

            If url2 <> "" Then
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
