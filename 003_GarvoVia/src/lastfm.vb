''' <summary>
''' Fetches the page, then takes everything after the last / of the address as the id and builds the
''' video address as an .flv file under a fixed serve path, so …/music/abc123 gives
''' …/serve/flv/abc123.flv. Because the page is fetched first, fetch errors are reported before an
''' empty id is. An address ending in / gives an empty id and Func.ErrorMsg. Only when Func.from is
''' FromType.Download are the page title and a .jpg thumbnail built from the same id added.
''' </summary>
Class lastfm

    Public Shared Function GetInfo(url As String) As VideoInfo
        Dim vinfo As New VideoInfo()
        Try
            Dim s As String = EasyHttp.Send(url)
            If s = "" Then
                vinfo.errInfo = Func.ErrorMsg
                Return vinfo
            End If
            If s.StartsWith("Exception") Then
                vinfo.errInfo = s
                Return vinfo
            End If

            Dim id As String = url.Substring(url.LastIndexOf("/") + 1)
            If id = "" Then
                vinfo.errInfo = Func.ErrorMsg
                Return vinfo
            End If

            If Func.from = FromType.Download Then
                Dim title As String = Tools.getTitle(s)
                If title <> "" Then vinfo.Title = title
                Dim thumb As String = "http://userserve-ak.last.fm/serve/image:160/" + id + ".jpg"
                If thumb <> "" Then
                    vinfo.urlImage = thumb
                    vinfo.Image = Tools.GetImage(thumb)
                End If
            End If

            Dim urlVideo As String = "http://userserve-ak.last.fm/serve/flv/" + id + ".flv"
            If (urlVideo <> "") Then
                vinfo.urlVideo = urlVideo.Trim()
                Return vinfo
            End If
            vinfo.errInfo = Func.ErrorMsg
            Return vinfo
        Catch ex As Exception
            vinfo.errInfo = "Excepion:" + ex.Message
            Return vinfo
        End Try
    End Function

End Class
