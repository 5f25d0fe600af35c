' Resolves a page URL into an flv address by scraping. In download mode it also takes a title from
' the URL's file name and a thumbnail from a jpg link in the page. If the page names an XML config
' path, that file is fetched and replaces the page text before the flv search. The search
' therefore runs on the XML when one is found and on the page otherwise.
Imports System.Xml
Imports System.Web


Module MediaBum

    ''' <summary>
    ''' get Mediabum  real video url 
    ''' </summary>

    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim video As New VideoInfo
        Try
            Dim html As String
            Dim realurl, xmlPageUrl, xmlpage As String
            html = EasyHttp.Send(url)
            If html = "" Then
                video.errInfo = ErrorMsg
                Return video
            ElseIf html.StartsWith("Exception") Then
                video.errInfo = html
                Return video
            End If

            If from = FromType.Download Then
                Dim name As String
                ' The last path segment minus its extension becomes the title, e.g.
                ' "clip-name.html" gives "clip-name". A segment with no dot leaves the title
                ' unset.
                name = url.Substring(url.LastIndexOf("/") + 1)
                If name <> "" And name.Contains(".") Then
                    name = name.Substring(0, name.LastIndexOf(".")).Trim
                    video.Title = name
                End If


                If GarvoVia.ShowImage Then
                    Dim urlImage As String
                    urlImage = Tools.regGet(html, "http.*jpg")
                    If urlImage <> "" Then
                        video.urlImage = urlImage
                        video.Image = Tools.GetImage(urlImage)
                    End If
                End If

            End If



            ' Finds text such as Content=/xml/x.xml" and strips the quotes. The part after "=" is
            ' appended to the site root to form an absolute address.
            xmlpage = Tools.regGet(html, "Content=/xml/.*xml""").Replace(Chr(34), "")
            xmlPageUrl = "http://www.mediabum.com"
            If xmlpage <> "" Then
                xmlpage = xmlpage.Substring(xmlpage.IndexOf("=") + 1)
                xmlPageUrl = xmlPageUrl & xmlpage
                ' The XML reply overwrites html, so the flv search below reads the config file
                ' instead of the page.
                html = EasyHttp.Send(xmlPageUrl)
                If html = "" Then
                    video.errInfo = ErrorMsg
                    Return video
                ElseIf html.StartsWith("Exception") Then
                    video.errInfo = html
                    Return video
                End If


            End If


            realurl = Tools.regGet(html, "http.*flv")
            If realurl <> "" Then
                video.urlVideo = realurl.Trim
                Return video
            Else
                video.errInfo = ErrorMsg
                Return video
            End If
        Catch ex As Exception
            video.errInfo = "Excepion:" & ex.Message
            Return video
        End Try

    End Function

End Module
