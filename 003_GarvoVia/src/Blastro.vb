' Reads a page, takes the value that follows "filename=" up to the next "&", and loads a playlist
' XML built from that value. The first media entry whose filename matches case-insensitively
' supplies the title, thumbnail and video address for the returned VideoInfo. Title and thumbnail
' are copied only when Func.from is Download, and the image is fetched only when ShowImage is set.
' Failures come back in errInfo rather than as exceptions.
Imports System.Xml

Module Blastro
    'xml:
    'bse_url = "http://www.blastro.com/pl_videos.php?filename="
    'file = bse_url + filename
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim str As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If str = "" Then
                info.errInfo = Func.ErrorMsg
                Return info
            End If
            If str.StartsWith("Exception") Then
                info.errInfo = str
                Return info
            End If
            Dim title As String = ""
            Dim url_video As String = ""
            Dim url_image As String = ""

            'Get info from xml
            Dim filename As String = Tools.regGet(str, "filename=.*pageID").Replace("filename=", "")
            ' For example, "filename=abc &pageID" becomes "abc &pageID" after the Replace, then
            ' "abc". If the match has no "&", Substring(0, -1) throws and the catch below reports
            ' it.
            filename = filename.Substring(0, filename.IndexOf("&")).Trim()
            Dim url_xml As String = "http://www.blastro.com/pl_videos.php?filename=" + filename

            Dim doc As New XmlDocument
            ' With no resolver, the document does not fetch external DTDs or entities while
            ' loading.
            doc.XmlResolver = Nothing

            doc.Load(url_xml)
            Dim nodeList As XmlNodeList = doc.SelectNodes("/mediaPlaylist/media")

            For Each n As XmlNode In nodeList
                ' A media node without a filename, title, url or thumbnail child makes the indexer
                ' return Nothing, and the resulting exception ends in the catch.
                If n("filename").InnerText.ToLower().Trim() = filename.ToLower() Then
                    title = n("title").InnerText.Trim()
                    url_video = n("url").InnerText.Trim()
                    url_image = n("thumbnail").InnerText.Trim()
                    Exit For
                End If
            Next


            If Func.from = FromType.Download Then
                If Not title = "" Then
                    info.Title = title
                End If
                If ShowImage Then
                    If Not url_image = "" Then
                        info.urlImage = url_image
                        info.Image = Tools.GetImage(url_image)
                    End If
                End If
            End If

            ' Only a non-empty video address counts as success; a found title alone still returns
            ' Func.ErrorMsg.
            If Not url_video = "" Then
                info.urlVideo = url_video.Trim()

                Return info

            End If

            info.errInfo = Func.ErrorMsg
            Return info
        Catch e As Exception
            info.errInfo = "Excepion:" + e.Message
            Return info
        End Try
    End Function
End Module
