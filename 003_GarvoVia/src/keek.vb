''' <summary>
''' Takes the video id from the last path segment of the address, or from the fragment when there is
''' one, then builds the thumbnail and video addresses directly from that id; the fetched page is
''' used only for the title. For …/keeks/T1JVbab the id is T1JVbab, and …/keeks#abc gives abc once
''' the # is removed. An address ending in / gives an empty id and an error that shows an example
''' address. The title is the caption text inside the anchor that mentions keek_ plus the id, with
''' tags and invalid characters removed, followed by the id, or "keek video" plus the id when no
''' caption is found. Fetch failures come back as errInfo.
''' </summary>
Class keek
    Public Shared Function GetInfo(url As String) As VideoInfo
        Dim vinfo As New VideoInfo()
        Try
            Dim m_uri As New Uri(url)
            Dim m_uri_path As String = m_uri.AbsolutePath

            Dim id As String = m_uri_path.Substring(m_uri_path.LastIndexOf("/") + 1)
            If (m_uri.Fragment <> "") Then
                id = m_uri.Fragment
            End If
            id = id.Replace("#", "")
            If id = "" Then
                vinfo.errInfo = "Invalid video URL, for example https://www.keek.com/exampleuser/keeks/T1JVbab"
                Return vinfo
            End If

            Dim s As String = EasyHttp.Send(url)
            If s = "" Then
                vinfo.errInfo = Func.ErrorMsg
                Return vinfo
            End If

            If s.StartsWith("Exception") Then
                vinfo.errInfo = s
                Return vinfo
            End If

            Dim str As String = Tools.regGet(s, String.Format("<a.*keek_{0}[\s\S]+?</a>", id))
            Dim title As String = Tools.RemoveInvalidChars(Tools.RemoveHtmlTags(Tools.regGet(str, "<div\s+class=""caption"">.*?</div>")))
            If title = "" Then title = "keek video " + id Else title = title + " " + id
            If title <> "" Then vinfo.Title = title

            Dim imgUrl As String = String.Format("http://cdn.keek.com/keek/thumbnail/{0}/w100/h75", id)
            Dim urlVideo As String = String.Format("http://cdn.keek.com/keek/video/{0}", id)

            If GarvoVia.ShowImage Then
                If imgUrl <> "" Then
                    vinfo.urlImage = imgUrl
                    vinfo.Image = Tools.GetImage(imgUrl)
                End If
            End If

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

    Private Shared Function getCorrectUrl(urlVideo As String) As String
        Try
            Dim name As String = IO.Path.GetFileNameWithoutExtension(urlVideo)
            urlVideo = urlVideo.Replace("/video/", String.Format("/video/{0}/", name))
            urlVideo = urlVideo.Replace(String.Format("/{0}.", name), ".")
        Catch ex As Exception

        End Try

        Return urlVideo
    End Function
End Class
