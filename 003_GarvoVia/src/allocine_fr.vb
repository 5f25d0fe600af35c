''' <summary>
''' Looks up a trailer using two ids scraped from the page URL, player_gen_cmedia and cfilm, and
''' queries a data service. The text reply is read by copying attribute values that sit between
''' quotes. The best available quality path is chosen, HD first, then MD, then LD, and returned
''' URL-decoded. getInfo is Shared, so callers use it without an instance.
''' </summary>
Public Class allocine_fr


    Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo
        Try

            '<param name="movie" value="http://www.allocine.fr/scripts/playerAcVision.swf" />
            '<param name="FlashVars" value="xmlPath=http://www.allocine.fr/ws/AcVisiondata.ashx?media=12055557%26ref=52483%26typeref=film&language=fr_FR" />
            'http://www.allocine.fr/ws/AcVisiondata.ashx?media=12055557&ref=52483&typeref=film
            'http://www.allocine.fr/ws/AcVisiondata.ashx?media=13490172&ref=55773&typeref=film

            Dim uri, html As String
            Dim name, image, HD, LD, MD As String


            Dim media, refid, videoUrl As String
            ' Each id is matched together with its key, and the digits are extracted afterwards,
            ' e.g. "cfilm=52483" gives "52483".
            media = Tools.regGet(url, "player_gen_cmedia=\d+")
            refid = Tools.regGet(url, "cfilm=\d+")
            media = Tools.regGet(media, "\d+")
            refid = Tools.regGet(refid, "\d+")

            ' If either id is missing, an empty VideoInfo is returned with no errInfo set.
            If media = "" Or refid = "" Then
                Return vi
            End If

            uri = String.Format("http://www.allocine.fr/ws/AcVisiondata.ashx?media={0}&ref={1}&typeref=film", media, refid)
            html = EasyHttp.Send(uri)
            name = Tools.RemoveInvalidChars(Tools.copyBetween(html, "refTitle=""", """"))
            image = Tools.copyBetween(html, "thumb=""", """")

            LD = Tools.copyBetween(html, "ld_path=""", """")
            MD = Tools.copyBetween(html, "md_path=""", """")
            HD = Tools.copyBetween(html, "hd_path=""", """")
            ' e.g. with hd_path empty and md_path set, the MD path is used. LD is used only when
            ' both others are empty.
            videoUrl = HD
            If videoUrl = "" Then videoUrl = MD
            If videoUrl = "" Then videoUrl = LD

            If GarvoVia.ShowImage Then
                If image <> "" Then
                    vi.urlImage = image
                    vi.Image = Tools.GetImage(image)
                End If

            End If

            If name <> "" Then vi.Title = name
            If videoUrl <> "" Then
                vi.urlVideo = Tools.UrlDecode(videoUrl)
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
