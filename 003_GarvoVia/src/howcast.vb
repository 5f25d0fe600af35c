' Fetches a page and reads the title, the quoted file: value as the video address and, when
' GarvoVia.ShowImage is set, the quoted image: value as the thumbnail, each value passed through
' Tools.getUrl. Errors come back in errInfo instead of being thrown.
Imports System.Web

Class howcast
    Public Shared Function GetInfo(url As String) As VideoInfo
        Dim vinfo As New VideoInfo()

        Try
            Dim s As String = EasyHttp.Send(url)
            If s = "" Then
                vinfo.errInfo = Func.ErrorMsg
                Return vinfo
            End If

            ' A response beginning with "Exception" is treated as error text from EasyHttp.Send
            ' and returned as is.
            If s.StartsWith("Exception") Then
                vinfo.errInfo = s
                Return vinfo
            End If

            '获取标题
            vinfo.Title = Tools.getTitle(s)

            '获取地址
            Dim  urlVideo As String =  Tools.getUrl (Tools.regGet(s, "file:\s+"".*?"""))

            '获取缩略图片
            If GarvoVia.ShowImage Then
                Dim imgUrl As String = Tools.getUrl(Tools.regGet(s, "image:\s+"".*?"""))
                If imgUrl <> "" Then
                    vinfo.urlImage = imgUrl
                    vinfo.Image = Tools.GetImage(imgUrl)
                End If
            End If

            If urlVideo <> "" Then
                vinfo.urlVideo = urlVideo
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
