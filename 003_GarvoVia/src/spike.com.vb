' When downloading, fetches the page for its title and og:image, then requests a mediagen XML
' document and takes the video address from its <src> element. An empty or "Exception" page, or an
' "Exception" reply to the XML request, ends early with errInfo set. Every other outcome reaches
' the single return of the VideoInfo.
Imports GarvoVia.EasyHttp
Imports System.Text.RegularExpressions
Module Spike
    Public Function getInfo(ByVal url As String) As VideoInfo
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
            ' "&amp;" is turned back into "&" before the url is taken, so the image query string
            ' stays intact.
            If Func.from = FromType.Download Then
                Dim title1 As String = Tools.getTitle(html)
                If Not title1 = "" Then
                    vi.Title = title1
                End If
                Dim Image1 As String = Tools.getUrl(Tools.regGet(html, "og:image.*").Replace("&amp;", "&"))
                If Not Image1 = "" Then
                    vi.urlImage = Image1
                    vi.Image = Tools.GetImage(Image1)
                End If
            End If

            Dim videoId As String = ""
            ' The request address ends in videoId= followed by whatever videoId holds at this
            ' point.
            Dim url2 As String = "http://www.spike.com/ui/xml/mediaplayer/mediagen.groovy?videoId=" & videoId
            Dim html2 As String = Send(url2)
            If html2.StartsWith("Exception") Then
                vi.errInfo = html2
                Return vi
            End If

            Dim pattern As String = "<src>.*</src>"
            Dim re As String = ""
            ' The greedy pattern matches within one line and the loop keeps the last match, so
            ' with several <src> lines the final one wins. The tags are stripped and whitespace
            ' trimmed to leave the bare address.
            For Each match As Match In Regex.Matches(html2, pattern)
                re = match.Value.Trim().Replace("<src>", "").Replace("</src>", "").Trim()
            Next

            ' The address is stored exactly as found, without URL-decoding.
            If Not re = "" Then
                vi.urlVideo = re
            Else
                vi.errInfo = Func.ErrorMsg
            End If
        Catch ex As Exception
            vi.errInfo = "Excepion:" & ex.Message
        End Try
        Return vi
    End Function
End Module
