' Fetches a page and pulls a URL-encoded .jpg thumbnail and an .flv video address out of its raw
' text by pattern, filling a VideoInfo; failures come back as errInfo instead of being thrown.
Imports System.Web

Module hornoxe

    Public Function getInfo(url As String) As VideoInfo
        Dim vinfo As New VideoInfo()

        Try
            Dim s As String = EasyHttp.Send(url)
            If s = "" Then
                vinfo.errInfo = Func.ErrorMsg
                Return vinfo
            End If
            If s.StartsWith("Exception") Then
                vinfo.errInfo = s
                Return vinfo
            End If

            Dim thumb As String = Tools.regGet(s, "http%3A%2F%2.*jpg")
            Dim title As String = Tools.getTitle(s)
            If title <> "" Then
                vinfo.Title = title
            End If
            If GarvoVia.ShowImage Then
                If thumb <> "" Then
                    thumb = Tools.UrlDecode(thumb)
                    vinfo.urlImage = thumb
                    vinfo.Image = Tools.GetImage(thumb)
                End If
            End If
            ' Greedy within a line: it runs from the first http to the last flv on that line.
            Dim urlVideo As String = Tools.regGet(s, "http.*flv")

            If (urlVideo <> "") Then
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

End Module
