''' <summary>
''' Builds an XML configuration address from the first run of 4 to 10 digits in the page address.
''' From that document it reads the title, the first .jpg address, and the text between the first
''' &lt;url&gt; and &lt;/url&gt; tags. With no digits in the address, the info is returned with
''' nothing set. The video address is stored URL-decoded, and its absence yields ErrorMsg.
''' </summary>
Public Class netzwelt_de
    Public Shared Function getInfo(url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim sPage As String
            Dim urlConfigPage As String
            Dim title As String
            Dim urlImage As String
            Dim videoId As Object
            Dim urlVideo As String

            'http://www.netzwelt.de/video/105220-softwarepatente-patentierbare-hotels.html
            'http://www.netzwelt.de/xml/video/105220.xml
            videoId = Tools.regGet(url, "\d{4,10}")
            If videoId = "" Then
                Return info
            End If
            urlConfigPage = String.Format("http://www.netzwelt.de/xml/video/{0}.xml", videoId)

            sPage = EasyHttp.[Send](urlConfigPage)
            title = Tools.getTitle(sPage)
            ' The character class stops the image match at anything other than word characters,
            ' "/", ":", "." and "&". The "." before jpg is unescaped, so it matches any character.
            urlImage = Tools.regGet(sPage, "http[\/\:\w\.\&]+.jpg")
            ' &amp; is turned into "&", and the result is then URL-decoded.
            urlVideo = Tools.copyBetween(sPage, "<url>", "</url>").Replace("&amp;", "&")

            If ShowImage Then
                If Not urlImage = "" Then
                    info.urlImage = urlImage
                    info.Image = Tools.GetImage(urlImage)
                End If
            End If

            If Not title = "" Then
                info.Title = title
            End If

            If Not urlVideo = "" Then
                info.urlVideo = Tools.UrlDecode(urlVideo)
                Return info
            End If
            info.errInfo = ErrorMsg
            Return info
        Catch ex As Exception
            info.errInfo = "Excepion:" & ex.Message
            Return info
        End Try
    End Function
End Class
