''' <summary>
''' Finds the YouTube video embedded in a page and passes its watch URL to YouTube.GetInfo,
''' returning that result unchanged.
''' </summary>
Public Class mademan_com

    Public Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo

        Try
            Dim html As String = EasyHttp.Send(url)
            'http://www.youtube.com/watch?v=9LZr2FzFvzc&hd=1
            Dim youtubeID As String = Tools.copyBetween(html, "<param name=""src"" value=""http://www.youtube.com/v/""", "?")
            Dim ytb_url As String = "http://www.youtube.com/watch?v=" & youtubeID
            ' The YouTube result replaces vi entirely, including its errInfo.
            vi = YouTube.GetInfo(ytb_url)

        Catch ex As Exception
            vi.errInfo = "Excepion:" & ex.Message
        End Try

        Return vi
    End Function


End Class
