' Takes a numeric id from the URL path and derives the title and icon address from the URL alone.
' It then fetches a per-id XML document whose download_link value gives the flv address. Apart
' from images, that XML is the only network fetch.
Imports GarvoVia.EasyHttp
Module TooShocking
    Public Function getInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo
        Try
            Dim videoId As String = ""
            ' Each numeric path segment overwrites videoId, so the last one wins. For example,
            ' /videos/123/some-title gives 123.
            For Each part As String In url.Split("/"c)
                If IsNumeric(part) Then
                    videoId = part
                End If
            Next
            If videoId = "" Then
                vi.errInfo = Func.ErrorMsg
                Return vi
            End If

            If Func.from = FromType.Download Then
                ' The title is the text after the last slash, so a URL ending in a slash gives an
                ' empty segment.
                Dim title As String = Tools.RemoveInvalidChars(url.Substring(url.LastIndexOf("/") + 1))
                If Not title = "" Then
                    vi.Title = title
                End If
                If GarvoVia.ShowImage Then
                    Dim image As String = "http://www.tooshocking.com/content/videos/icons/" & videoId & ".jpg"
                    If Not image = "" Then
                        vi.urlImage = image
                        vi.Image = Tools.GetImage(image)
                        ' If the per-id icon cannot be loaded, the site logo is used as Image,
                        ' while urlImage keeps the icon address.
                        If vi.Image Is Nothing Then
                            vi.Image = Tools.GetImage("http://www.tooshocking.com/images/fb_small_logo.png")
                        End If
                    End If
                End If
            End If

            Dim xml As String = "http://www.tooshocking.com/video_xml.php?id=" & videoId
            Dim xmlc As String = Send(xml)
            Dim videoUrl As String = Tools.regGet(xmlc, "download_link=.http://.*flv").Trim().Replace("""", "")
            ' With no match, IndexOf gives -1, so Substring(0) keeps the empty string and errInfo
            ' is set below.
            videoUrl = videoUrl.Substring(videoUrl.IndexOf("=") + 1)
            If Not videoUrl = "" Then
                vi.urlVideo = videoUrl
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
