' Fetches the page once. The first http...flv address becomes the video, a /files/...jpg path
' becomes the image, and the URL's last path segment becomes the title. A page without an flv
' address returns early with errInfo before any image is loaded.
Imports GarvoVia.EasyHttp
Module Toppeo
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
            ' The title is the last path segment with .html removed, and Substring keeps the
            ' leading slash for RemoveInvalidChars to handle. For example, .../clip-name.html
            ' gives /clip-name before cleaning.
            Dim m1 As String = Tools.RemoveInvalidChars(url.Substring(url.LastIndexOf("/")).Replace(".html", ""))
            ' Spaces in the match are encoded as %20. The greedy pattern runs to the last flv on
            ' the matched line.
            Dim flv As String = Tools.regGet(html, "http.*flv").Replace(" ", "%20")
            If flv = "" Then
                vi.errInfo = Func.ErrorMsg
                Return vi
            End If
            ' The site prefix is added only when a jpg path is found, so Image stays empty otherwise.
            Dim Image As String = Tools.regGet(html, "/files/.*jpg").Replace(" ", "%20")
            If Not Image = "" Then Image = "http://www.toppeo.com" & Image
            If Func.from = FromType.Download Then
                If GarvoVia.ShowImage Then
                    If Not Image = "" Then
                        vi.urlImage = Image
                        vi.Image = Tools.GetImage(Image)
                    End If
                End If
                If Not m1 = "" Then
                    vi.Title = m1
                End If
            End If
            If Not flv = "" Then
                ' UrlDecode turns %20 back into spaces, so spaces are encoded again after
                ' decoding.
                vi.urlVideo = Tools.UrlDecode(flv).Replace(" ", "%20")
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
