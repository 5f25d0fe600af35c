' Fetches the page once and takes three things from it: the title, the image_src link address, and
' a video address from an embedded "video" JSON fragment. The image is applied only when ShowImage
' is on. A missing video address or a caught exception sets errInfo, and the VideoInfo is returned
' in either case.
Imports GarvoVia.EasyHttp
Public Class sueddeutsche_de
    Public Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo
        Try

            Dim htmlDownload As String = Send(url) 'html to get image and title
            Dim title1 As String = Tools.getTitle(htmlDownload)
            Dim Image1 As String = Tools.copyBetween(htmlDownload, "rel=""image_src"" href=""", """")
            Dim videoUrl As String
            ' The full video address, as in the example above. It is URL-decoded before use.
            Dim tmpurl As String = Tools.regGet(htmlDownload, """video"".*http:.*") '"video":{"mime":"video/mp4","duration":21,"id":"/multimedia/archiv/22180/1342088/HD720.mp4","url":"http://media.sueddeutsche.de/multimedia/archiv/22180/1342008/HD720.mp4","media":"//media.sueddeutsche.de/multimedia/archiv/22180/1342008"},
            ' As the sample result shows, the "url" value is the one picked, not the "id" path or
            ' the protocol-relative "media" value.
            videoUrl = Tools.getUrl(tmpurl) 'http://media.sueddeutsche.de/multimedia/archiv/22180/1342008/HD720.mp4

            ' There is no Func.from check here, so the title is filled for every caller and the
            ' image whenever ShowImage is on.
            If ShowImage Then
                If Not Image1 = "" Then
                    vi.urlImage = Image1
                    vi.Image = Tools.GetImage(Image1)
                End If
            End If

            If Not title1 = "" Then
                vi.Title = title1
            End If

            If Not videoUrl = "" Then
                vi.urlVideo = Tools.UrlDecode(videoUrl)
            Else
                vi.errInfo = Func.ErrorMsg
            End If
        Catch ex As Exception
            vi.errInfo = "Excepion:" & ex.Message
        End Try
        Return vi
    End Function
End Class
