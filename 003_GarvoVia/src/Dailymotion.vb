Imports Newtonsoft.Json.Linq

''' <summary>
''' Dailymotion videos: the embed page of a video (its content url) holds "var info = {...};" with
''' the qualities (240, 380, 480, 720, 1080), each a list of {type, url}. GetInfo puts the links in
''' VideoInfo.DailymotionVideoUrls and takes the best as urlVideo. A page with no link raises
''' needLogin, so the host can log in and keep the page.
''' </summary>
Public Class Dailymotion

    Public Class info
        Inherits LoginPages(Of info)

        Public Shared ReadOnly Property exampleUrl As String = "http://www.dailymotion.com/video/x16hr7_gag_fail"
        Public Shared Property loginUrl As String = "https://www.dailymotion.com/signin"
        Public Shared Property loggedinSuccessFlag As String = "logout"
        Public Shared ReadOnly Property loginWindowSize As New Size(900, 600)

        ''' <summary>The embed page of the video's address, "" when the address names no video.</summary>
        Public Shared Function getContentUrlFromUrl(ByVal url As String) As String
            Dim id As String = regGet(url, "(?<=dailymotion\.com/(embed/)?video/)[^_/?#]+")
            Return If(id = "", "", "http://www.dailymotion.com/embed/video/" & id)
        End Function

        ''' <summary>The best link of the embed page, "" when it has none.</summary>
        Public Shared Function getVideoUrlFromHtml(ByVal html As String) As String
            Dim urls As VideoInfo.Dailymotion = getUrls(html)
            If urls Is Nothing Then Return ""
            For Each u As String In New String() {urls.hd1080URL, urls.hd720URL, urls.hqURL, urls.sdURL, urls.ldURL}
                If u <> "" Then Return u
            Next
            Return ""
        End Function
    End Class

    Public Shared Event needLogin(ByVal url As String)

    ''' <summary>The links of the page's qualities, Nothing when it has none.</summary>
    Private Shared Function getUrls(ByVal html As String) As VideoInfo.Dailymotion
        Dim json As String = regGet(html, "(?<=var info = )\{.*\}(?=;)")
        If json = "" Then Return Nothing
        Dim qualities As JToken = JObject.Parse(json)("qualities")
        If qualities Is Nothing Then Return Nothing
        Dim urls As New VideoInfo.Dailymotion
        urls.ldURL = qualityUrl(qualities, "240")
        urls.sdURL = qualityUrl(qualities, "380")
        urls.hqURL = qualityUrl(qualities, "480")
        urls.hd720URL = qualityUrl(qualities, "720")
        urls.hd1080URL = qualityUrl(qualities, "1080")
        Return urls
    End Function

    ''' <summary>The first link of the quality of that height, "" when the page has none.</summary>
    Private Shared Function qualityUrl(ByVal qualities As JToken, ByVal height As String) As String
        If qualities(height) Is Nothing Then Return ""
        Return CStr(qualities(height)(0)("url"))
    End Function

    Public Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo
        Try
            Dim contentUrl As String = info.getContentUrlFromUrl(url)
            If contentUrl = "" Then
                vidInfo.errInfo = ErrorMsg()
                Return vidInfo
            End If
            Dim html As String = info.keptPage(url)
            If html = "" Then html = PageVideo.Fetch(contentUrl, vidInfo)
            If html = "" Then Return vidInfo
            If info.getVideoUrlFromHtml(html) = "" Then
                RaiseEvent needLogin(url)
                If info.keptPage(url) <> "" Then html = info.keptPage(url)
            End If
            PageVideo.ReadTitleAndImage(html, vidInfo)
            vidInfo.Title = vidInfo.Title.Replace(" - Dailymotion", "")
            Dim videoUrl As String = info.getVideoUrlFromHtml(html)
            If videoUrl = "" Then
                vidInfo.errInfo = ErrorMsg()
                Return vidInfo
            End If
            vidInfo.DailymotionVideoUrls = getUrls(html)
            PageVideo.SetLink(vidInfo, videoUrl)
        Catch ex As Exception
            vidInfo.errInfo = "Exception:" & ex.Message
        End Try
        Return vidInfo
    End Function
End Class
