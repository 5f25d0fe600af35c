' Builds a VideoInfo by pairing a page's title and og:image address with a video address read from
' a per-video XML file. The XML file is named by a numeric id taken from the page URL. The page is
' fetched first, then the XML. Errors set errInfo, and the object is returned in every case.
Imports GarvoVia.EasyHttp
Public Class spiegel_de
    Public Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo
        Try
            ' The first run of 5 to 10 digits in the URL is taken as the id. If there is none, an
            ' empty VideoInfo comes back with no error message.
            Dim vid As String = Tools.regGet(url, "\d{5,10}") '3300570
            If vid = "" Then
                Return vi
            End If


            Dim htmlDownload As String = Send(url) 'html to get image and title
            Dim title1 As String = Tools.getTitle(htmlDownload)
            Dim Image1 As String = Tools.copyBetween(htmlDownload, "property=""og:image"" content=""", """")


            Dim xmlUrl As String = String.Format("http://video2.spiegel.de/flash/{0}.xml", vid)
            Dim xml As String = Send(xmlUrl)


            Dim videoUrl As String = ""
            ' Each <typeN> block names a file. The loop keeps the last file seen but stops at the
            ' first H264 entry, so H264 is preferred. For example, with type1 VP6 and type2 H264
            ' the address points to type2's file; with no H264 block it points to the last block's
            ' file.
            Dim allType As ArrayList = Tools.regGetAll(xml, "<type\d>[\s\S]+?<\/type\d>")
            For Each item As String In allType
                Dim filename As String = Tools.copyBetween(item, "<filename>", "</filename>")
                Dim codec As String = Tools.copyBetween(item, "<codec>", "</codec>")
                Dim totalbitrate As String = Tools.copyBetween(item, "<totalbitrate>", "</totalbitrate>")
                videoUrl = String.Format("http://video2.spiegel.de/flash/{0}", filename)
                If codec = "H264" Then
                    videoUrl = String.Format("http://video2.spiegel.de/flash/{0}", filename)
                    Exit For
                End If
            Next

            If GarvoVia.ShowImage Then

                If Not Image1 = "" Then
                    vi.urlImage = Image1
                    vi.Image = Tools.GetImage(Image1)
                End If
            End If

            If Not title1 = "" Then
                vi.Title = title1
            End If

            ' The video address can only be empty here when the XML held no <typeN> block, since
            ' each block sets a non-empty address.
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
