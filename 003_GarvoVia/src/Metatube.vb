''' <summary>
''' Turns a page URL into a VideoInfo by fetching its HTML once and extracting links from its
''' flashvars assignments. Errors are returned in errInfo instead of being thrown. Title and
''' thumbnail are read only in download mode, and the thumbnail only when image display is on.
''' </summary>
Module Metatube

    Public Function getInfo(ByVal url As String) As VideoInfo
        '  http://metatube.com/video/945/Daddy-I-m-Ready-HD/
        Dim vi As New VideoInfo

        Try
            Dim content As String = EasyHttp.Send(url)
            If content = "" Then
                vi.errInfo = Func.ErrorMsg  'err_no_downlaodable_video
                Return vi
            ElseIf content.StartsWith("Exception") Then
                ' A body like this is the fetch's error text, not HTML.
                vi.errInfo = content
                Return vi
            Else
                'get title
                If Func.from = FromType.Download Then
                    Dim title As String = Tools.getTitle(content)
                    If title <> "" Then vi.Title = title
                    If GarvoVia.ShowImage Then
                        Dim imageUrl As String = Tools.getUrl(Tools.regGet(content, "flashvars.imagePath.*http.*"))
                        ' The single-line If covers both statements after Then.
                        If imageUrl <> "" Then vi.urlImage = imageUrl : vi.Image = Tools.GetImage(imageUrl)
                    End If
                End If
            End If

            ' The link is taken from the flashvars.videoPath assignment.
            Dim videoUrl As String = Tools.getUrl(Tools.regGet(content, "flashvars.videoPath.*http.*"))
            If videoUrl <> "" Then
                vi.urlVideo = videoUrl
                Return vi
            Else
                vi.errInfo = Func.ErrorMsg

            End If

        Catch ex As Exception
            vi.errInfo = "Exception:" & ex.Message
        End Try

        ' This is reached only when no video URL was found or an exception was caught.
        Return vi
    End Function

End Module
