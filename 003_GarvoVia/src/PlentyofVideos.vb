' Scrapes a page for a wmv link and returns it with the extension set to "wmv". In download mode
' it also takes the page title and, when images are shown, a thumbnail from an img tag. Request
' failures and exceptions are reported through errInfo.
Imports System.Web
Module PlentyofVideos
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim video As New VideoInfo
        Try
            Dim realurl As String
            Dim html As String
            html = EasyHttp.Send(url)
            If html = "" Then
                video.errInfo = ErrorMsg
                Return video
            ElseIf html.StartsWith("Exception") Then
                video.errInfo = html
                Return video
            End If

            If from = FromType.Download Then
                Dim title, image As String
                title = Tools.getTitle(html)
                If title <> "" Then
                    video.Title = title
                End If

                If GarvoVia.ShowImage Then
                    ' Two passes are used: the first finds an img src pointing to a jpg, and the
                    ' second keeps only the part from "http" onward.
                    image = Tools.regGet(html, "img src=""http.*jpg")
                    If image <> "" Then
                        image = Tools.regGet(image, "http.*jpg")
                        video.urlImage = image
                        video.Image = Tools.GetImage(image)
                    End If

                End If


            End If

            ' The character class stops the match at quotes, whitespace and angle brackets, so the
            ' address cannot run past the end of its attribute.
            realurl = Tools.regGet(html, "http[^""'\s<>]*wmv")
            If realurl <> "" Then
                video.ExtName = "wmv"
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
