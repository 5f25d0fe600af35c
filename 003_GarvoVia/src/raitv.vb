''' <summary>
''' Reads video details packed into the CONTENT query parameter of the given address and fetches no
''' page. The parameter is Base64-decoded into a comma-separated pair, and each half is decoded
''' again into the video address and the title. An "&amp;urlType=" marker is removed from the
''' address, and the m3u8 marker also sets ism3u8. Addresses without CONTENT, or whose decoded value
''' has no comma, return Nothing instead of an info object.
''' </summary>
Public Class raitv
    Public Shared Function getInfo(url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            'rtmp://flrt.rai.it/vod-flash/mp4:resources/arena/2014/03/11/kjh-13944466667063_1400k.mp4
            '&urlType=h264
            '&urlType=m3u8


            'http://www.raiyoyo.it/teachers/programmi/episodi.aspx?iframe=true&width=680&hehe=720&CONTENT=aHR0cDovL3d3dy5yYWl5b3lvLml0L3RlYWNoZXJzL3Byb2dyYW1taS9yYWlza3kvdmlkZW8uYXNweD92aWRlb0lkPTEzOTQ0NjY2NjcyNTYmcGxheWVyPXZkRUZGb3hZb3lvJnN0cmVhbUlkPTEzOTQ0NjY2NjcwNjMsQSBCZWR0aW1lIFN0b3J5IDQ=


            Dim sPage As String
            Dim detail As String
            Dim values() As String
            Dim videoUrl As String
            Dim title As String

            If url.Contains("CONTENT=") Then
                ' The match stops at the first character other than a letter, digit, underscore,
                ' "+", "/" or "=".
                sPage = Tools.regGet(url, "CONTENT=[\w\+/\=]+").Replace("CONTENT=", "")
                sPage = Tools.Base64.Decoder(sPage)
                If Not sPage = "" AndAlso sPage.Contains(",") Then
                    detail = sPage
                    ' Only values(0) and values(1) are used; any further parts are ignored.
                    values = detail.Split(",")
                    videoUrl = Tools.Base64.Decoder(values(0))
                    title = Tools.Base64.Decoder(values(1))
                    If Not videoUrl = "" Then
                        ' Only one marker is removed: when the h264 marker is present, the m3u8
                        ' check is skipped.
                        If videoUrl.Contains("&urlType=h264") Then
                            videoUrl = videoUrl.Replace("&urlType=h264", "").Trim
                        ElseIf videoUrl.Contains("&urlType=m3u8") Then
                            videoUrl = videoUrl.Replace("&urlType=m3u8", "").Trim
                            info.ism3u8 = True
                        End If
                        info.urlVideo = videoUrl
                        info.Title = title
                    End If
                    ' An empty decoded address still returns the info object, with neither the
                    ' address nor the title set.
                    Return info
                End If
            End If
            Return Nothing
        Catch ex As Exception
            info.errInfo = "Excepion:" & ex.Message
            Return info
        End Try
    End Function
End Class
