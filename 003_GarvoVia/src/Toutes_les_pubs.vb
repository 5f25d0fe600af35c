' Resolves a toutes-les-pubs page address into a VideoInfo holding the title, an optional
' thumbnail and the direct mp4 address. The page is downloaded once, and its address and html feed
' every later step. Title and thumbnail are filled only when the shared `from` setting is
' FromType.Download, and the thumbnail only when ShowImage is set. Every failure ends in errInfo
' rather than a thrown exception.
Imports System.Windows.Forms

Module Toutes_les_pubs
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim info As New VideoInfo

        Try
            If Not url.StartsWith("http://") Then
                url = "http://" & url
            End If

            Dim html As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

            If html = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf html.StartsWith("Exception") Then
                info.errInfo = html
                Return info
            End If

            ' The title is the last path segment, with one trailing slash dropped first, so
            ' "/pubs/spot-abc/" gives "spot-abc".
            If from = FromType.Download Then
                Dim uri As New Uri(url)
                Dim title As String = uri.AbsolutePath

                If title.EndsWith("/") Then
                    title = title.Substring(0, title.LastIndexOf("/"))
                End If
                title = title.Substring(title.LastIndexOf("/") + 1).Trim

                title = Tools.RemoveInvalidChars(title)
                If Not title = "" Then
                    info.Title = title
                End If


                If ShowImage Then
                    Dim pattern As String

                    'find image url from html
                    pattern = "<div.class=.post.*id=.*"""
                    Dim str As String = Tools.regGet(html, pattern)
                    If Not str = "" Then
                        ' The id is whatever follows the last dash in the matched div text, with
                        ' quotes stripped, so a match ending in `id="post-1234"` gives "1234".
                        Dim imageId As String = str.Substring(str.LastIndexOf("-") + 1).Replace("""", "")
                        If Not imageId = "" Then
                            Dim imageUrl As String = "http://word.toutes-les-pubs.com/medias/miniatures/" & imageId & ".jpg"
                            info.urlImage = imageUrl

                            info.Image = Tools.GetImage(imageUrl)
                        End If
                    End If
                End If

            End If

            ' The greedy pattern spans from the first quoted "http to the last mp4" on the page.
            ' Removing quotes leaves the bare address, or "" when nothing matches.
            Dim videoUrl As String = Tools.regGet(html, """http.*mp4""").Replace("""", "")

            If Not videoUrl = "" Then
                info.urlVideo = videoUrl
            Else
                info.errInfo = ErrorMsg
            End If

            Return info

        Catch ex As Exception
            info.errInfo = "Exception:" & ex.Message
            Return info
        End Try

    End Function

End Module
