' Resolves a video address in three hops. The page yields a player URL. A GET to that URL is
' followed through redirects, and a videoId is read from the final address. A content document
' fetched by that id then yields the flv address. The title, and a fixed image, are applied only
' when downloading. Each failed hop sets errInfo and returns, and exceptions from any hop,
' including the redirected request, are caught into errInfo.
Imports GarvoVia.EasyHttp
Module TF1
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
            Dim title As String = Tools.getTitle(html)
            If Func.from = FromType.Download Then
                If GarvoVia.ShowImage Then
                    ' The image address is a fixed string, the same for every video.
                    Dim Image As String = "http://s.tf1.fr/mmdia/i/70/7/2763707tvyhu.png?v=2"
                    If Not Image = "" Then
                        vi.urlImage = Image
                        vi.Image = Tools.GetImage(Image)
                    End If
                End If
                If Not title = "" Then
                    vi.Title = title
                End If
            End If
            Dim flashUrl As String = Tools.regGet(html, "http://www.wat.tv/swfpu/.*,width").Replace("""", "")
            Dim xmlUrl As String = ""
            If Not flashUrl = "" Then
                xmlUrl = flashUrl.Substring(0, flashUrl.IndexOf(",")).Trim()
            Else
                vi.errInfo = Func.ErrorMsg
                Return vi
            End If
            'http://www.tf1.fr/embedding/player/tf1players-v2.swf?confUrl=http%3A%2F%2Fwat.tf1.fr%2Famg%2Ftf1pk206%2Fconfig%2Fconfig.xml%3Fid%3D3630998%26size%3D16x9
            Dim id As String = ""
            Dim r As String = ""
            ' Only the final address after redirects is used, so the response body is not read and
            ' the response is closed right away.
            Dim hwReq As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(xmlUrl), System.Net.HttpWebRequest)
            With hwReq
                .Method = "GET"
                .UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; SV1; .NET CLR 1.1.4322)"
                .AllowAutoRedirect = True
            End With
            Dim hwRes As System.Net.HttpWebResponse = CType(hwReq.GetResponse(), System.Net.HttpWebResponse)
            r = hwRes.ResponseUri.ToString()
            hwRes.Close()
            If r = "" Then
                vi.errInfo = Func.ErrorMsg
                Return vi
            End If
            ' Splitting on both & and ? separates each query parameter, and the first videoId=
            ' value wins. If none is found, id stays empty and the content request goes to the
            ' bare interface address.
            For Each item As String In r.Split("&"c, "?"c)
                If item.StartsWith("videoId=") Then
                    id = item.Substring(item.IndexOf("=") + 1).Trim
                    Exit For
                End If
            Next

            Dim xmlContent As String = Send("http://www.wat.tv/interface/contentv2/" & id)
            ' Backslashes are stripped from the matched text before getUrl extracts the flv
            ' address. The result is stored without URL-decoding.
            Dim videoUrl As String = Tools.getUrl(Tools.regGet(xmlContent, "files.*id.*flv").Replace("\", ""))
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
