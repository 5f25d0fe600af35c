' Reads a Travel Channel video page once and fills a VideoInfo from its title and its og:image and
' og:video meta tags. The image is fetched only when ShowImage is set, and a page without an mp4
' og:video gives ErrorMsg.
Imports System.Windows.Forms

Class travelchannel


    Public Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim Info As New VideoInfo

        Try
            Dim html As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

            If html = "" Then
                Info.errInfo = ErrorMsg
                Return Info
            ElseIf html.StartsWith("Exception") Then
                Info.errInfo = html
                Return Info
            End If

            'find title
            Dim title As String = Tools.getTitle(html).Replace("Video  Travel Channel", "").Trim
            Dim imgUrl As String = Tools.getUrl(Tools.regGet(html, """og:image""\s+content="".*?"""))

            Info.Title = title

            If ShowImage Then
                If Not imgUrl = "" Then
                    Info.urlImage = imgUrl

                    Info.Image = Tools.GetImage(imgUrl)

                End If
            End If


            'Find video Url
            Dim strs As ArrayList = Tools.regGetAll(html, """og:video""\s+content="".*?""")
            Dim videoUrl As String = ""
            If strs.Count > 0 Then
                For Each tmpStr As String In strs
                    tmpStr = Tools.getUrl(tmpStr)
                    If tmpStr.ToLower.EndsWith(".mp4") Then
                        videoUrl = tmpStr
                        Exit For
                    End If
                Next
            End If

            If Not videoUrl = "" Then
                Info.urlVideo = videoUrl
            Else
                Info.errInfo = ErrorMsg
            End If

            Return Info

        Catch ex As Exception
            Info.errInfo = "Exception:" & ex.Message
            Return Info
        End Try

    End Function

End Class
