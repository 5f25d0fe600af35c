''' <summary>
''' Reads the title, the og:image thumbnail and the first video source tag straight from the fetched
''' page. Title and image are set whatever the from setting is. The file extension of the video is
''' taken from the link itself. This handler starts extracting right after the fetch, without the
''' empty or "Exception" response checks the other handlers make.
''' </summary>
Module funnyordie
    '原理：在html获取信息
    'http://www.funnyordie.com/prepared-videos/215de8eab8/school-of-social-media-social-media-profiles
    Public Function getInfo(ByVal url As String) As VideoInfo
        Dim vh As New VideoInfo
        Try
            Dim html As String = EasyHttp.Send(url)

            Dim Title As String = getTitle(html)
            If Title <> "" Then
                vh.Title = RemoveInvalidChars(Title)
            End If


            If ShowImage Then
                ' The regex grabs the og:image meta text, and getUrl pulls the address out of it.
                Dim urlI = getUrl(regGet(html, "property=""og:image"".*"))
                If urlI <> "" Then
                    vh.urlImage = urlI
                    vh.Image = GetImage(urlI)
                End If
            End If

            ' Only source tags whose src starts with the fixed host in the pattern count; the lazy
            ' .*? stops each match at its closing quote.
            Dim urlList = regGetAll(html, "source src=""http://vo.fod4.com/.*?""")
            If urlList IsNot Nothing AndAlso urlList.Count > 0 Then
                Dim urlV As String = getUrl(CStr(urlList(0)))
                ' The extension is the text after the last dot, so ".../clip.mp4" gives "mp4".
                vh.ExtName = urlV.Substring(urlV.LastIndexOf(".") + 1).Trim
                vh.urlVideo = urlV
                Return vh
            End If

            vh.errInfo = ErrorMsg
            Return vh
        Catch ex As Exception
            vh.errInfo = "Excepion:" & ex.Message
            Return vh
        End Try
    End Function
End Module
