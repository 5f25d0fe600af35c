''' <summary>
''' Resolves a 2video page into its FLV address by reading the file= parameter from the page HTML.
''' Title and thumbnail are filled in only when the request comes from the Download path. The
''' thumbnail is located by reusing the video's file name.
''' </summary>
Module video2
    Function getInfo(ByVal url As String) As VideoInfo

        Dim result As New VideoInfo
        Try
            Dim strHtml As String = EasyHttp.Send(url)

            If strHtml = "" Then
                With result
                    .errInfo = ErrorMsg
                    Return result
                End With
            ElseIf strHtml.StartsWith("Exception") Then
                With result
                    .errInfo = strHtml
                    Return result
                End With
            End If

            ' The greedy match runs to the last flv on the same line.
            Dim urlVideo As String = regGet(strHtml, "file=http://.*flv").Replace("file=", "")
            ' sname is the file name without its extension, so .../abc.flv gives abc. If no file=
            ' match was found, the Substring call below throws and the Catch reports it.
            Dim sname As String = urlVideo.Substring(urlVideo.LastIndexOf("/") + 1)
            sname = sname.Substring(0, sname.LastIndexOf("."))

            If from = FromType.Download Then
                Dim title As String = ""
                If ShowImage Then
                    ' The thumbnail is the JPG address on the page whose path contains the same
                    ' file name as the video.
                    Dim urlImage As String = regGet(strHtml, "http://.*" & sname & ".*jpg")
                    If urlImage <> "" Then
                        result.urlImage = urlImage

                        result.Image = GetImage(urlImage)
                    End If
                End If

                title = getTitle(strHtml)
                If title <> "" Then
                    ' Both the site name and every hyphen are removed, including hyphens inside
                    ' the real title.
                    result.Title = title.Replace("www.2video.nl", "").Replace("-", "").Trim
                End If
            End If

            If urlVideo <> "" Then
                result.urlVideo = Tools.UrlDecode(urlVideo)
                Return result
            Else
                result.errInfo = ErrorMsg
            End If

            Return result
        Catch ex As Exception
            With result
                .errInfo = "Excepion:" & ex.Message
                Return result
            End With
        End Try
    End Function
End Module
