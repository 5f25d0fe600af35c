''' <summary>
''' Derives the thumbnail and video links straight from the page link by swapping its ".htm" for
''' ".jpg" or ".flv". The page is still fetched, both to check that it loads and to read the title
''' in download mode. Empty or "Exception" responses and thrown exceptions are reported through
''' errInfo.
''' </summary>
Module DailyHaHa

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
                If title <> "" Then vidInfo.Title = title

                If ShowImage Then
                    ' For a link ending in clip.htm, the image link ends in clip.jpg.
                    Dim url2 As String = url.Replace(".htm", ".jpg")
                    If url2 <> "" Then
                        vidInfo.urlImage = url2
                        vidInfo.Image = Tools.GetImage(url2)
                    End If
                End If
            End If

            Dim videoUrl As String = url.Replace(".htm", ".flv")
            ' An unchanged string means the link had no ".htm" to replace, so no video link was
            ' derived and the method returns ErrorMsg.
            If videoUrl <> "" AndAlso videoUrl <> url Then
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
