' Scrapes a page for escaped player links and collects the distinct addresses inside them. It
' tries each address in order against three extractors, chosen by path or host, until one yields a
' usable video address. The title joins the page title, with the site suffix removed, to the first
' table cell after a bold "Title:" label. Two extractors fetch the player page and take the first
' address after a 'file' key. The third reads a file and key pair from flash variables and asks a
' player API for the stream. Each extractor returns an empty string on failure, and the first
' non-empty result ends the search.
Imports System.Web

Class Narutoget
    '3gp
    'mp4
    Public Shared Function GetInfo(url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim sPage As String
            Dim title As String
            Dim contentTitle As String
            Dim hashVideoUrl As Hashtable
            Dim regArray As ArrayList
            Dim videoUrlArrary As ArrayList
            Dim videoKeyUrl As String
            Dim videoDownLoadUrl As String
            Dim fromHost As String

            ' The reply is not checked for being empty or for starting with "Exception"; an empty
            ' page simply yields no title and no links.
            sPage = EasyHttp.[Send](url)

            title = Tools.getTitle(sPage).Replace("- NarutoGet.com", "").Trim()
            ' The inner match spans from the bold label to the end of its table row, and the outer
            ' match takes the first cell in that span. Tags are then stripped to leave the cell's
            ' text.
            contentTitle = Tools.RemoveInvalidChars(Tools.RemoveHtmlTags(Tools.regGet(Tools.regGet(sPage, "<b>Title:</b>.*?</tr>"), "<td.*?</td>")))
            If Not contentTitle = "" Then
                title = title & " - " & contentTitle
            End If

            If Not title = "" Then
                info.Title = title
            End If

            videoUrlArrary = New ArrayList
            hashVideoUrl = New Hashtable
            ' Each unescape(...) call is URL-decoded, and the first address inside it is kept. The
            ' list keeps first-seen order and drops repeats, so no address is fetched twice.
            regArray = Tools.regGetAll(sPage, "unescape\(.*?\)")
            If Not regArray Is Nothing AndAlso regArray.Count > 0 Then
                For Each reg As String In regArray
                    reg = Tools.UrlDecode(reg)
                    videoKeyUrl = Tools.getUrl(reg)
                    If Not videoKeyUrl = "" Then
                        If Not videoUrlArrary.Contains(videoKeyUrl) Then
                            videoUrlArrary.Add(videoKeyUrl)
                        End If
                    End If
                Next
            End If

            videoDownLoadUrl = ""
            ' One address can qualify for more than one extractor, for example a path containing
            ' both "medias" and "googplayer". Each matching branch runs in turn until one returns
            ' a non-empty result.
            For Each videoKeyUrl In videoUrlArrary
                ' New Uri throws on a malformed address, which ends the whole loop in the outer
                ' Catch instead of skipping that entry.
                Dim videoUri As New Uri(videoKeyUrl)
                fromHost = videoUri.Host
                Dim urlPath As String = videoUri.AbsolutePath

                If urlPath.Contains("medias") Then
                    videoDownLoadUrl = getVideoUrlFromMedias(videoKeyUrl)
                    If Not videoDownLoadUrl = "" Then
                        Exit For
                    End If
                End If
                If urlPath.Contains("googplayer") Then
                    videoDownLoadUrl = getVideoUrlFromGoogle(videoKeyUrl)
                    If Not videoDownLoadUrl = "" Then
                        Exit For
                    End If
                End If
                If fromHost.Contains("videoweed.es") Then
                    videoDownLoadUrl = getVideoUrlFromVideoweed(videoKeyUrl)
                    If Not videoDownLoadUrl = "" Then
                        Exit For
                    End If
                End If
            Next

            ' If no extractor succeeded this stays empty, and no errInfo is set.
            info.urlVideo = videoDownLoadUrl
            Return info
        Catch ex As Exception
            info.errInfo = "Excepion:" & ex.Message
            Return info
        End Try
    End Function

    ''' <summary>
    ''' Takes the first address after a 'file' key in the fetched player page and returns it only if
    ''' EasyHttp.isValideVideoUrl accepts it. With no declared return type the function returns
    ''' Object, which holds a String here.
    ''' </summary>
    Private Shared Function getVideoUrlFromGoogle(url As String)
        Dim sPage As String = EasyHttp.Send(url)
        Dim videoDownLoadUrl As String = Tools.regGet(sPage, "'file'.*")
        videoDownLoadUrl = Tools.getUrl(videoDownLoadUrl)
        If Not videoDownLoadUrl = "" Then
            If EasyHttp.isValideVideoUrl(videoDownLoadUrl) Then
                Return videoDownLoadUrl
            End If
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Same steps as getVideoUrlFromGoogle, used for player links whose path contains "medias".
    ''' </summary>
    Private Shared Function getVideoUrlFromMedias(url As String)
        Dim sPage As String = EasyHttp.Send(url)
        Dim videoDownLoadUrl As String = Tools.regGet(sPage, "'file'.*")
        videoDownLoadUrl = Tools.getUrl(videoDownLoadUrl)
        If Not videoDownLoadUrl = "" Then
            If EasyHttp.isValideVideoUrl(videoDownLoadUrl) Then
                Return videoDownLoadUrl
            End If
        End If
        Return ""
    End Function

    Private Shared Function getVideoUrlFromVideoweed(url As String)
        Dim sPage As String = EasyHttp.Send(url)
        Dim VideoUrl As String
        Dim key As String
        Dim videoDownLoadUrl As String = ""

        ' Each value is the first quoted string after flashvars.file= or flashvars.filekey=, with
        ' its quotes removed. Both values must be present before the API is asked.
        VideoUrl = Tools.regGet(Tools.regGet(sPage, "flashvars.file="".*?"""), """.*?""").Replace("""", "").Trim()
        key = Tools.regGet(Tools.regGet(sPage, "flashvars.filekey="".*?"""), """.*?""").Replace("""", "").Trim()
        If Not VideoUrl = "" AndAlso Not key = "" Then
            videoDownLoadUrl = String.Format("http://www.videoweed.es/api/player.api.php?file={0}&key={1}", VideoUrl, key)

            sPage = EasyHttp.Send(videoDownLoadUrl)
            ' The reply's first http address is taken up to the next "&", and every "&" is
            ' removed. The result must then pass isValideVideoUrl with "octet-stream" as the
            ' second argument.
            videoDownLoadUrl = Tools.regGet(sPage, "http.*?&").Replace("&", "").Trim

            If EasyHttp.isValideVideoUrl(videoDownLoadUrl, "octet-stream") Then
                Return videoDownLoadUrl
            End If

        End If
        Return ""
    End Function
End Class
