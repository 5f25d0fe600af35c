' Fetches the page for its title, with the site suffix removed, then follows the config address in
' its cnf='...' value and parses that XML. The fields filehd, file and html5 are tried in that
' order; each one present is checked with isValideVideoUrl and logged, and the first that passes
' is kept. Errors inside the inner Try are swallowed, leaving whatever video and image had been
' found before them.
Imports System.IO
Imports System.Xml
Imports System.Web


Public Class anitube

    Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo
        Try

            Dim html, config, image, video As String

            html = EasyHttp.Send(url)
            Dim title As String
            title = Tools.getTitle(html).Replace("- AniTube! Animes Online", "").Trim
            vi.Title = title

            config = Tools.getUrl(Tools.regGet(html, "cnf='.*?'"))
            html = EasyHttp.Send(config)
            image = "http://static.cdn.anitu.be/images/anitube_logo.png"
            video = ""
            Try

                Dim xml As New XmlDocument
                xml.XmlResolver = Nothing
                xml.Load(Tools.GetStreamFromString(html))
                ' Order matters: filehd is tried first, so a working HD address wins over file and
                ' html5.
                Dim arr() As String = New String() {"filehd", "file", "html5"}
                For Each item As String In arr
                    If xml.SelectSingleNode("config").Item(item) IsNot Nothing Then
                        vi.addLogs("get video format: " & item)
                        ' If no candidate passes the check, video keeps the last one that was
                        ' present, so that address is still returned.
                        video = xml.SelectSingleNode("config").Item(item).InnerText.Trim
                        vi.addLogs("checking video format: " & video)
                        If EasyHttp.isValideVideoUrl(video) Then
                            vi.addLogs("   OK")
                            Exit For
                        Else
                            vi.addLogs("   Error")
                        End If
                    End If

                Next

                ' A missing image node throws here after video has already been set, so the video
                ' is kept and the logo stays as the image.
                image = xml.SelectSingleNode("config").Item("image").InnerText.Trim

            Catch ex As Exception

            End Try

            If GarvoVia.ShowImage Then
                If image <> "" Then
                    vi.urlImage = image
                    vi.Image = Tools.GetImage(image)
                End If

            End If

            If video <> "" Then
                vi.urlVideo = Tools.UrlDecode(video)
                Return vi
            End If

            vi.errInfo = ErrorMsg
            Return vi
        Catch ex As Exception
            vi.errInfo = "Excepion:" & ex.Message
            Return vi
        End Try
    End Function
End Class
