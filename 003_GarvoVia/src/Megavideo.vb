' Resolves a Megavideo page URL into a direct video URL held in a VideoInfo. It takes the v= id
' from the URL, fetches the site's XML video-link document and scrapes its k1, k2, s, un and title
' attributes. Those values go to an external helper, whose reply is the stream address. If that
' reply is empty, a second service is asked with the original URL. Failures are reported through
' errInfo rather than thrown.
Imports System.Web
Imports System.IO
Module Megavideo

    Public Function getInfo(ByVal url As String) As VideoInfo
        Dim vi As New VideoInfo

        Try
            Dim videoUrl As String
            Dim keyUrl As String
            Dim keyword As String
            Dim vFile As String
            Dim vContent As String
            Dim vID As String
            Dim vkey1 As String
            Dim vkey2 As String
            Dim vs As String
            Dim un As String
            Dim title As String
            Dim imageUrl As String

            ' Takes "v=" plus word characters, so ...?v=AB12CD gives AB12CD; no match leaves an
            ' empty id and ends with the generic error.
            vID = Tools.regGet(url, "v=\w+").Replace("v=", "").Trim
            If vID = "" Then
                vi.errInfo = Func.ErrorMsg  'err_no_downlaodable_video
                Return vi
            End If
            vFile = "http://www.megavideo.com/xml/videolink.php?v=" & vID
            vContent = EasyHttp.Send(vFile)
            ' Each attribute is matched as name="digits" and stripped of its name and quotes, so
            ' k1="123" becomes 123; a missing attribute yields an empty string that still goes
            ' into the helper query.
            vkey1 = Tools.regGet(vContent, "k1=""\d+""").Replace("k1=", "").Trim.Replace("""", "")
            vkey2 = Tools.regGet(vContent, "k2=""\d+""").Replace("k2=", "").Trim.Replace("""", "")
            vs = Tools.regGet(vContent, "s=""\d+""").Replace("s=", "").Trim.Replace("""", "")
            un = Tools.regGet(vContent, "un=""\w+""").Replace("un=", "").Trim.Replace("""", "")
            title = Tools.regGet(vContent, "title=""[\S]+""").Replace("title=", "").Trim.Replace("""", "")

            keyUrl = "http://nuclear-coffee.com/videoget/videoget_helper.php?action=megavideo&hd_s=" & vs & "&hd_un=" & un & "&hd_k1=" & vkey1 & "&hd_k2=" & vkey2
            keyword = EasyHttp.Send(keyUrl).Replace("#", "")
            ' A reply starting with "Exception" is treated as empty, so the fallback service is
            ' tried.
            If keyword.StartsWith("Exception") Then keyword = ""
            videoUrl = keyword
            If videoUrl = "" Then
                Dim servercontent As String = EasyHttp.Send("http://www.videohelp-vendor.example/support/videohelp/get_megavideo.php?file=" & url)

                If servercontent = "" Then
                    vi.errInfo = Func.ErrorMsg  'err_no_downlaodable_video
                    Return vi
                ElseIf servercontent.StartsWith("Exception") Then
                    vi.errInfo = servercontent  'err_no_downlaodable_video
                    Return vi
                End If
                videoUrl = servercontent
            End If

            ' Title and logo are filled only in download mode; the video URL is set in every mode.
            If Func.from = FromType.Download Then
                If GarvoVia.ShowImage Then
                    imageUrl = "http://wwwstatic.megavideo.com/mvgui/mv_logo.gif"
                    If imageUrl <> "" Then vi.urlImage = imageUrl : vi.Image = Tools.GetImage(imageUrl)
                End If
                If title <> "" Then vi.Title = title

            End If
            If videoUrl <> "" Then
                vi.urlVideo = videoUrl
                Return vi
            Else
                vi.errInfo = Func.ErrorMsg  '"err: file is removed, or network is busy, or the video is for premium user only, etc..."
            End If

        Catch ex As Exception
            ' The exception message becomes errInfo, so the caller still gets a VideoInfo.
            vi.errInfo = "Excepion:" & ex.Message
        End Try

        Return vi
    End Function

End Module
