' Resolves a play page into a direct video address. It reads two numeric ids, videoId and clipId,
' from addVariable calls in the page and uses them to build the address of an XML response
' document. That document is loaded with DTD processing ignored. Its Player element supplies the
' Desc name attribute as the title, the Thumb text as the thumbnail and the File text as the video
' address. Title and thumbnail are read only when the shared from value is FromType.Download.
Imports System.Xml

Module monkeysee

    Public Function GetInfo(url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim sPage As String
            Dim title As String
            Dim urlImage As String
            Dim urlVideo As String
            Dim videoId As String
            Dim clipId As String

            'http://www.monkeysee.com/play/10030-glitcher-v12/
            'title:"Glitcher",
            'xml:"http://www.monkeysee.com/play/10030/response_25862.xml",
            'thumbURL:"http://www.monkeysee.com/data/2009/12/29/thumb_GlitcherV15Nightcore.jpg",
            sPage = EasyHttp.[Send](url)
            If sPage = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf sPage.StartsWith("Exception") Then
                info.errInfo = sPage
                Return info
            End If
            ' Each id is the first run of digits in the span from addVariable to the end of the
            ' line that mentions the key. A number appearing earlier in that span than the key
            ' would be taken instead.
            videoId = Tools.regGet(Tools.regGet(sPage, "addVariable.*videoId.*"), "\d+")
            clipId = Tools.regGet(Tools.regGet(sPage, "addVariable.*clipId.*"), "\d+")

            ' Both ids are required, because each one fills a different part of the XML address.
            If videoId = "" Or clipId = "" Then
                info.errInfo = ErrorMsg
                Return info
            End If

            Dim xml As String = "http://www.monkeysee.com/play/" & videoId & "/response_" & clipId & ".xml"

            Dim doc As New XmlDocument
            Dim settings As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore}
            Using reader As XmlReader = XmlReader.Create(xml, settings)
                doc.Load(reader)
            End Using
            ' If the Player root or one of its child elements is absent, node or the indexer
            ' result is Nothing. The dereference that follows then throws, and the Catch reports
            ' the exception message.
            Dim node = doc.SelectSingleNode("/Player")
            If from = FromType.Download Then
                title = Tools.RemoveInvalidChars(node("Desc").Attributes("name").Value)
                If Not title = "" Then
                    info.Title = title
                End If
                If ShowImage Then
                    urlImage = node("Thumb").InnerText.Trim
                    If Not urlImage = "" Then
                        info.urlImage = urlImage
                        info.Image = Tools.GetImage(urlImage)
                    End If
                End If
            End If
            ' The video address is read regardless of from, so a lookup outside Download mode
            ' still returns a playable address.
            urlVideo = node("File").InnerText.Trim

            If Not urlVideo = "" Then
                info.urlVideo = urlVideo
                Return info
            End If

            info.errInfo = ErrorMsg
            Return info
        Catch ex As Exception
            info.errInfo = "Excepion:" & ex.Message
            Return info
        End Try
    End Function

End Module
