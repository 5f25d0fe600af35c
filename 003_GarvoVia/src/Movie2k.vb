Imports System.Xml

Module Movie2k
    '.mp4
    '.flv?
    Public Function GetInfo(url As String) As VideoInfo
        ' Every path returns this object: errInfo is set on failure, while urlVideo, and in
        ' download mode Title and the image, are set on success.
        Dim info As New VideoInfo
        Try
            Dim sPage As String
            Dim title As String
            Dim urlConfig As String
            Dim urlConfigPage As String
            Dim urlVideo As String

            sPage = EasyHttp.[Send](url)
            If sPage = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf sPage.StartsWith("Exception") Then
                info.errInfo = sPage
                Return info
            End If

            'flashvars.config="http://www.movie2k.com/key/syncplayerkey.php?config=http://www.movie2k.com/video/settings/3188.xml";
            urlConfig = Tools.getUrl(Tools.regGet(sPage, "flashvars.*value.*config=http.*"))
            ' The config address is taken from the flashvars line of the player page.
            urlConfigPage = EasyHttp.[Send](urlConfig)
            Dim xmldoc As New XmlDocument()
            ' With no resolver, external DTDs and entities in the config are not fetched.
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(Tools.GetStream(urlConfigPage))
            Dim node = xmldoc.SelectSingleNode("/config")
            ' The page image and title are only gathered for downloads; otherwise just the video
            ' URL is filled.
            If from = FromType.Download Then
                If ShowImage Then
                    Dim urlImg As String = Tools.regGet(sPage, "img.*src.*jpg")
                    If Not urlImg = "" Then
                        urlImg = "http://www.movie2k.com/" & urlImg.Substring(urlImg.IndexOf(""""c) + 1).Trim()
                        info.urlImage = urlImg
                        info.Image = Tools.GetImage(urlImg)
                    End If
                End If

                title = Tools.getTitle(sPage)
                If Not title = "" Then
                    info.Title = title
                End If
            End If

            ' A config without a file element throws and is reported through the catch.
            urlVideo = node("file").InnerText.Trim
            If Not urlVideo = "" Then
                info.urlVideo = Tools.UrlDecode(urlVideo)
                Return info
            End If

            ' An empty file element is reported with the shared ErrorMsg.
            info.errInfo = ErrorMsg
            Return info
        Catch ex As Exception
            info.errInfo = "Excepion:" & ex.Message
            Return info
        End Try
    End Function

End Module
