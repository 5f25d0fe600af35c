' Builds a VideoInfo without fetching any page. The video id and title are parsed from the URL's
' query pairs, and both the download address and the thumbnail address are built from the id. A
' missing id is the only error reported before those addresses are built.
Imports GarvoVia.EasyHttp
Module TeacherTube
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo


        Try
            Dim id As String = ""
            Dim title As String = ""
            ' Splits the URL on & and scans each pair. A title= pair gives the title, and any
            ' numeric piece of a pair becomes the id. For example, ...?video_id=123&title=Cells
            ' yields id 123 from the first piece and title Cells from the second.
            For Each item As String In url.Split("&"c)
                If item.StartsWith("title=") Then
                    title = Tools.RemoveInvalidChars(item.Substring(item.IndexOf("=") + 1))
                End If
                If item.Contains("=") Then
                    For Each num As String In item.Split("="c)
                        If IsNumeric(num) Then
                            id = num
                        End If
                    Next
                End If
                ' Scanning stops as soon as both values are set, so later pairs cannot change
                ' them.
                If Not (title = "") And Not (id = "") Then
                    Exit For
                End If
            Next

            If id = "" Then
                vi.errInfo = "Video ID Error"
                Return vi
            End If

            Dim downloadIdUrl As String = "http://teachertube.com/videoDownload.php?video_id=" & id
            Dim tmpImage As String = "http://teachertube.com/files/videos/thumbnails/" & id & "S.jpg"
            If Func.from = FromType.Download Then
                If GarvoVia.ShowImage Then
                    If Not tmpImage = "" Then
                        vi.urlImage = tmpImage
                        vi.Image = Tools.GetImage(tmpImage)
                    End If
                End If
                If Not title = "" Then
                    vi.Title = title
                End If
            End If


            ' downloadIdUrl is built from a literal prefix, so this check passes and the download
            ' address is returned.
            If Not downloadIdUrl = "" Then
                vi.urlVideo = downloadIdUrl
                Return vi
            End If
            vi.errInfo = Func.ErrorMsg
            Return vi
        Catch ex As Exception
            vi.errInfo = "Excepion:" & ex.Message
            Return vi
        End Try
    End Function
End Module
