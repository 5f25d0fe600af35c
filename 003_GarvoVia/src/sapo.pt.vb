' Fetches a page and fills a VideoInfo with the video address and, when the caller is downloading,
' the title and optionally a preview image. Failures set errInfo instead of throwing. An empty
' page, page text starting with "Exception", no video match, and a caught exception each give
' their own message, and the same object is returned in every case.
Imports GarvoVia.EasyHttp
Module Sapopt
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo

        Try
            Dim html As String = Send(url)
            If html = "" Then
                vi.errInfo = Func.ErrorMsg
                Return vi
            End If
            ' Page text that begins with "Exception" is treated as a fetch error and passed
            ' through as the message.
            If html.StartsWith("Exception") Then
                vi.errInfo = html
                Return vi
            End If
            If Func.from = FromType.Download Then
                If GarvoVia.ShowImage Then
                    Dim tmpImage As String = Tools.getUrl(Tools.regGet(html, "image_src.*http.*/>"))
                    If Not tmpImage = "" Then
                        vi.urlImage = tmpImage
                        vi.Image = Tools.GetImage(tmpImage)
                    End If
                End If
                Dim tmpTitle As String = Tools.getTitle(html)
                If Not tmpTitle = "" Then
                    vi.Title = tmpTitle
                End If
            End If
            ' The outer match takes the video_src link up to a closing quote and the inner one
            ' keeps the text from file= onward. getUrl then reads the address, which is
            ' URL-decoded when stored because it sits inside a query parameter.
            Dim videoUrl As String = Tools.getUrl(Tools.regGet(Tools.regGet(html, "\bvideo_src.*href.*http.*"""), "\bfile=.*"))
            If Not videoUrl = "" Then
                vi.urlVideo = Tools.UrlDecode(videoUrl)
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
