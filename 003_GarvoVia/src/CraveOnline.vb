' Resolves a page link in two requests: the page holds an RSS feed link, and the feed's first item
' gives the title, image and video link. Only the feed response is checked for empty or
' "Exception" text. A missing item or element throws, and the outer Catch turns that into an
' errInfo message. Title and image are stored only in download mode. The video link is stored
' whenever it is non-empty.
Imports System.IO
Imports System.Xml
Imports System.Text

Module CraveOnline
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo
        Try
            Dim s As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

            ' A match such as file", "http…/feed.xml" loses its quotes and keeps the text after
            ' the first comma. With no comma, IndexOf returns -1, so the whole string is kept.
            Dim xmlurl As String = regGet(s, "file.*http.*""").Replace("""", "")
            xmlurl = xmlurl.Substring(xmlurl.IndexOf(",") + 1).Trim
            s = EasyHttp.Send(xmlurl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

            If s = "" Then
                vidInfo.errInfo = ErrorMsg
                Return vidInfo
            ElseIf s.StartsWith("Exception") Then
                vidInfo.errInfo = s
                Return vidInfo
            End If

            Dim stream As New StringReader(s)
            Dim xmlDoc As New XmlDocument
            ' With no resolver, the parser does not fetch external DTDs or entities named in the
            ' feed.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(stream)

            ' Only the first item is read. If there is none, nodeItem is Nothing, the With block
            ' throws, and the error ends up in errInfo.
            Dim nodeItem As XmlNode = xmlDoc.SelectSingleNode("/rss/channel/item")

            Dim title As String = ""
            Dim image As String = ""
            Dim video As String = ""

            With nodeItem
                ' Item returns the first child element with the given name. A missing title, image
                ' or link element throws here.
                title = RemoveInvalidChars(.Item("title").InnerText.Trim)
                image = .Item("image").InnerText.Trim
                video = .Item("link").InnerText.Trim
            End With

            If from = FromType.Download Then
                If title <> "" Then vidInfo.Title = title

                If ShowImage Then
                    If image <> "" Then
                        vidInfo.urlImage = image
                        vidInfo.Image = Tools.GetImage(image)
                    End If
                End If
            End If

            If video <> "" Then
                vidInfo.urlVideo = video.Trim
                Return vidInfo
            End If

            vidInfo.errInfo = ErrorMsg
            Return vidInfo
        Catch ex As Exception
            vidInfo.errInfo = "Excepion:" & ex.Message
            Return vidInfo
        End Try
    End Function
End Module
