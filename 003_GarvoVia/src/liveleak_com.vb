''' <summary>
''' Fetches a page and fills a VideoInfo from its raw text: the title with its fixed prefix removed,
''' the og:image meta content as the thumbnail, and the quoted value after file: as the video
''' address. The thumbnail fields are set whenever GarvoVia.ShowImage is on, even when no og:image
''' was found. Empty responses and error text beginning with "Exception" come back in errInfo.
''' </summary>
Public Class liveleak_com
    Public Shared Function getInfo(url As String) As VideoInfo
        Dim videoInfo As New VideoInfo()
        Try
            Dim source As String = EasyHttp.Send(url)
            If source = "" Then
                videoInfo.errInfo = Func.ErrorMsg
                Return videoInfo
            End If
            If (source.StartsWith("Exception")) Then
                videoInfo.errInfo = source
                Return videoInfo
            End If
            Dim name As String = Tools.getTitle(source).ToString().Replace("LiveLeak.com -", "").Trim()
            If name <> "" Then
                videoInfo.Title = name
            End If
            Dim thumb As String = Tools.copyBetween(source, "property=""og:image"" content=""", """")
            If GarvoVia.ShowImage Then
                videoInfo.urlImage = thumb
                videoInfo.Image = Tools.GetImage(thumb)
            End If
            Dim urlVideo As String = Tools.copyBetween(source, "file: """, """")
            If urlVideo <> "" Then
                videoInfo.urlVideo = urlVideo
                Return videoInfo
            End If
            videoInfo.errInfo = Func.ErrorMsg
            Return videoInfo
        Catch ex As Exception
            videoInfo.errInfo = "Excepion:" + ex.Message
            Return videoInfo
        End Try
    End Function
End Class
