' Reads the page, then follows a playlist address from its flashvars to an XML playlist and takes
' the video address from its <location> element. Title and image come from the page only when
' downloading. Empty or "Exception" pages and a missing location set errInfo, and exceptions are
' caught into it.
Imports GarvoVia.EasyHttp
Module Tagtele
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo

        Try
            Dim html As String = Send(url)
            If html = "" Then
                vi.errInfo = Func.ErrorMsg
                Return vi
            End If
            If html.StartsWith("Exception") Then
                vi.errInfo = html
                Return vi
            End If
            If Func.from = FromType.Download Then
                If GarvoVia.ShowImage Then
                    Dim tmpImage As String = Tools.getUrl(Tools.regGet(html, "image_src.*http.*"))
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
            ' The playlist address is taken from the flashvars text between playlist: and
            ' autoStart. Its reply is not checked for an "Exception" prefix, so a failed fetch
            ' simply leaves no <location> to match.
            Dim xml As String = Tools.getUrl(Tools.regGet(html, "flashvars.*playlist:.*autoStart"))
            Dim xmlContent As String = Send(xml)
            ' The address is trimmed before the empty check and URL-decoded when stored.
            Dim videoUrl As String = Tools.getUrl(Tools.regGet(xmlContent, "<location>.*</location>")).Trim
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
