' Fetches a page, pulls a video address and a thumbnail out of its raw text by pattern, and fills
' a VideoInfo; failures, including exceptions, come back as errInfo on the returned object instead
' of being thrown. The title is read only when Func.from is FromType.Download, while the thumbnail
' is fetched whenever one is found.
Imports System.Web
Imports System.Text.RegularExpressions

Module Google

    Public Function getInfo(url As String) As VideoInfo
        Dim vinfo As New VideoInfo()

        Try
            Dim html As String = EasyHttp.Send(url)
            If html = "" Then
                vinfo.errInfo = Func.ErrorMsg
                Return vinfo
            End If
            ' A response beginning with "Exception" is taken as error text from EasyHttp.Send and
            ' passed through unchanged.
            If html.StartsWith("Exception") Then
                vinfo.errInfo = html
                Return vinfo
            End If

            If Func.from = FromType.Download Then
                Dim title As String = Tools.getTitle(html).Replace("#39;", "")
                vinfo.Title = title
            End If

            Dim urlVideo As String = ""
            Dim regStr As String = "http.*thumbnailUrl"
            ' Each match overwrites urlVideo, so the last match in the page wins; the greedy
            ' pattern runs from the first http to the last thumbnailUrl on one line.
            For Each matchItem As Match In Regex.Matches(html, regStr)
                urlVideo = Tools.UrlDecode(matchItem.Value).Replace("\x26thumbnailUrl", "")
            Next

            Dim image As String = Tools.UrlDecode(Tools.regGet(html, "thumbnailUrl.*'")).Replace("'", "").Replace("thumbnailUrl\x3d", "")
            If image <> "" Then
                ' With no backslash, IndexOf gives -1 and the whole fragment is kept.
                Dim cut As Integer = image.IndexOf("\")
                If cut >= 0 Then image = image.Substring(0, cut)
                vinfo.urlImage = image
                vinfo.Image = Tools.GetImage(image)
            End If

            ' The thumbnail may already be set even when no video address was found and ErrorMsg
            ' is returned.
            If (urlVideo <> "") Then
                vinfo.urlVideo = urlVideo
                Return vinfo
            End If
            vinfo.errInfo = Func.ErrorMsg
            Return vinfo
        Catch ex As Exception
            vinfo.errInfo = "Exception:" + ex.Message
            Return vinfo
        End Try

    End Function
   
End Module
