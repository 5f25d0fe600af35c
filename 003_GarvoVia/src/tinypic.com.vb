Imports GarvoVia.EasyHttp
''' <summary>
''' Builds a VideoInfo for a tinypic player URL. The id from the URL's v parameter becomes the
''' title, the page is fetched with Send, and the player variables "file" and "s" in its HTML are
''' joined into an .flv address. Every path returns the same VideoInfo, with errInfo set when the
''' id, the page or the variables are missing, or when an exception occurs.
''' </summary>
Class tinypic
    Public Shared Function GetInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo
        Try
            ' The v parameter up to the next "&" is the id. For example, player.php?v=15gt9cl&s=8
            ' gives 15gt9cl, which is also used in the title.
            Dim vid As String = Tools.regGet(url, "v=[^&]+").Replace("v=", "").Trim
            If vid = "" Then
                vi.errInfo = "Invalid video URL, for example http://tinypic.com/player.php?v=15gt9cl&s=8#.Uu9GBvtqMkY"
                Return vi
            End If

            Dim html As String = Send(url)
            If html = "" Then
                vi.errInfo = Func.ErrorMsg
                Return vi
            End If
            ' A page starting with "Exception" is taken as a failed download, and its text becomes
            ' the error.
            If html.StartsWith("Exception") Then
                vi.errInfo = html
                Return vi
            End If
            Dim title As String = String.Format("tinypic video {0}", vid)
            If Not title = "" Then
                vi.Title = title
            End If
            Dim image As String = Tools.getUrl(Tools.regGet(html, "image_src.*"))
            Dim videoUrl As String = ""
            Dim file1 As String = Tools.regGet(html, "fo.addVariable\(""file"".*?\)")
            Dim s1 As String = Tools.regGet(html, "fo.addVariable\(""s"".*?\)")
            ' Both variables are needed. If either is missing, videoUrl stays empty and the
            ' generic ErrorMsg is reported.
            If Not (file1 = "" OrElse s1 = "") Then
                file1 = file1.Replace("""", "").Replace(")", "")
                ' For fo.addVariable("file", "abc"), removing the quotes and ")" leaves
                ' fo.addVariable(file, abc, so the text after the last comma gives "abc".
                file1 = file1.Substring(file1.LastIndexOf(",") + 1).Trim
                s1 = s1.Replace("""", "").Replace(")", "")
                s1 = s1.Substring(s1.LastIndexOf(",") + 1).Trim
                ' The trailing space in the format string is removed by the Trim when the link is
                ' stored.
                videoUrl = String.Format("http://v{0}.tinypic.com/{1}.flv ", s1, file1)
            End If

            ' The image is stored before the video check, so it is kept even when no video link is
            ' found.
            If GarvoVia.ShowImage Then
                If Not image = "" Then
                    vi.urlImage = image
                    vi.Image = Tools.GetImage(image)
                End If
            End If
            If Not videoUrl = "" Then
                vi.urlVideo = videoUrl.Trim()
                Return vi
            End If
            vi.errInfo = Func.ErrorMsg
            Return vi
        Catch ex As Exception
            vi.errInfo = "Excepion:" & ex.Message
            Return vi
        End Try
    End Function
End Class
