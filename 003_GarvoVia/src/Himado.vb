' Resolves a page's video address from its movie_url script variable and checks it with
' EasyHttp.isValideVideoUrl; if that check fails, each spare source is tried in turn and the first
' valid one replaces it. A YouTube watch link is handed to YouTube.GetInfo, whose result is
' returned in place of this one, so the logs gathered here are dropped. Progress is recorded
' through addLogs.
Imports System.Web

Public Class Himado
    Public Shared Function getInfo(url As String) As VideoInfo
        Dim vinfo As New VideoInfo()

        Try
            Dim s As String = EasyHttp.Send(url)
            Dim title As String = Tools.getTitle(s).Replace("- ひまわり動画", "").Trim()
            vinfo.Title = title
            Dim urlVideo As String = Tools.regGet(Tools.UrlDecode(Tools.regGet(s, "var movie_url.*")), "[""'].*?[""']").Replace("""", "").Replace("'", "").Trim()

            ' Any exception from the hand-off is swallowed, so the address then goes through the
            ' validity check below like any other.
            Try
                If urlVideo.Contains("youtube.com/watch?v=") Then
                    vinfo.addLogs("This is YouTube video. " & urlVideo)
                    Return YouTube.GetInfo(urlVideo)
                End If
            Catch ex As Exception
            End Try

            vinfo.addLogs("checking URL: " & urlVideo)
            If EasyHttp.isValideVideoUrl(urlVideo) Then
                vinfo.addLogs("   OK")
            Else
                vinfo.addLogs("   Error")
                Dim strSpareSources As String = Tools.regGet(s, "var ary_spare_sources.*")
                If strSpareSources <> "" Then
                    ' Each {...} object in the spare-source line is decoded, and its first
                    ' double-quoted http address is the candidate checked.
                    Dim alist As ArrayList = Tools.regGetAll(strSpareSources, "\{.*?\}")
                    For Each url1 As String In alist
                        url1 = Tools.regGet(Tools.UrlDecode(url1), """http.*?""").Replace("""", "").Trim
                        vinfo.addLogs("checking URL: " & url1)
                        If EasyHttp.isValideVideoUrl(url1) Then
                            vinfo.addLogs("   OK")
                            urlVideo = url1
                            Exit For
                        Else
                            vinfo.addLogs("   Error")
                        End If
                    Next
                End If
            End If

            If (urlVideo <> "") Then
                ' The address is used as is, already decoded inside the extraction.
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
