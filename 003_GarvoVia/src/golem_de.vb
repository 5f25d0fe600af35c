''' <summary>
''' Builds an XML request address from a run of 3 to 10 digits taken from the page address, so
''' …/clip-8214.html gives 8214, fetches it, and scans elements that carry width and height
''' attributes and close with the same tag name. Each such element not named object overwrites the
''' thumbnail and video addresses, both prefixed with the site root. The scan stops at an element
''' named high, so high wins when present and otherwise the last element does. The thumbnail is
''' fetched only when GarvoVia.ShowImage is set. With no digits found, an empty VideoInfo is
''' returned without errInfo.
''' </summary>
Public Class golem_de

    Public Shared Function getInfo(url As String) As VideoInfo
        Dim vinfo As New VideoInfo()

        Try
            Dim videoId = Tools.regGet(url, "\d{3,10}")
            If videoId = "" Then
                Return vinfo
            End If

            Dim newUrl As String = String.Format("http://video.golem.de/xml/{0}.xml", videoId)

            Dim s As String = EasyHttp.Send(newUrl)
            Dim title As String = Tools.getTitle(s)
            Dim urlVideo As String = ""
            Dim imgUrl As String = ""

            Dim alist As ArrayList = Tools.regGetAll(s, "<\b(\w+)\s+width=""\d+""\s+height=""\d+"">[\s\S]+?<\/\1>")

            For Each item As String In alist
                Dim type As String = Tools.regGet(item, "\b(\w+)").ToLower()
                If type <> "" And type <> "object" Then
                    imgUrl = Tools.copyBetween(Tools.regGet(item, "<url>.*jpg<\/url>"), "<url>", "</url>")
                    If imgUrl <> "" Then
                        imgUrl = String.Format("http://video.golem.de/{0}", imgUrl)
                    End If
                    Dim vurl As String = Tools.copyBetween(item, "<url>", "</url>")
                    urlVideo = String.Format("http://video.golem.de/{0}", vurl)
                    If type = "high" Then
                        Exit For
                    End If
                End If
            Next

            If title <> "" Then
                vinfo.Title = title
            End If
            If GarvoVia.ShowImage Then
                If imgUrl <> "" Then
                    vinfo.urlImage = imgUrl
                    vinfo.Image = Tools.GetImage(imgUrl)
                End If
            End If

            If urlVideo <> "" Then
                vinfo.urlVideo = Tools.UrlDecode(urlVideo)
                Return vinfo
            End If
            vinfo.errInfo = Func.ErrorMsg
            Return vinfo
        Catch ex As Exception
            vinfo.errInfo = "Excepion:" + ex.Message
            Return vinfo
        End Try
    End Function

End Class
