Imports System.Collections.Specialized
Imports System.Web

''' <summary>
''' YouTube watch pages: the player's url_encoded_fmt_stream_map holds one entry per format
''' (itag, url, sig, type). GetInfo puts each link in VideoInfo.YouTubeVideoUrls and takes the first
''' listed (the best) as urlVideo. A page with no link raises needLogin, so the host can log in and
''' keep the page for a retry.
''' </summary>
Public Class YouTube

    Public Class info
        Inherits LoginPages(Of info)

        Public Shared Property loginUrl As String = "https://accounts.google.com/ServiceLogin?service=youtube"
        Public Shared Property loggedinSuccessFlag As String = "logout"
        Public Shared ReadOnly Property loginWindowSize As New Size(900, 600)

        ''' <summary>The first format link of the watch page, "" when it has none.</summary>
        Public Shared Function getVideoUrlFromHtml(ByVal html As String) As String
            Dim formats As List(Of NameValueCollection) = getFormats(html)
            Return If(formats.Count > 0, formats(0)("url"), "")
        End Function
    End Class

    Public Shared Event needLogin(ByVal url As String)

    ''' <summary>The page's formats in its order, each url signed with its sig.</summary>
    Private Shared Function getFormats(ByVal html As String) As List(Of NameValueCollection)
        Dim formats As New List(Of NameValueCollection)
        Dim map As String = regGet(html, "(?<=""url_encoded_fmt_stream_map""\s*:\s*"")[^""]+").Replace("\u0026", "&")
        For Each entry As String In map.Split(","c)
            Dim format As NameValueCollection = HttpUtility.ParseQueryString(entry)
            If format("itag") Is Nothing OrElse format("url") Is Nothing Then Continue For
            If format("sig") IsNot Nothing Then format("url") &= "&signature=" & format("sig")
            formats.Add(format)
        Next
        Return formats
    End Function

    ''' <summary>Keeps the link in the property of its itag; an itag without one is only listed.</summary>
    Private Shared Sub setItagUrl(ByVal urls As VideoInfo.YouTube, ByVal itag As String, ByVal url As String)
        Select Case itag
            Case "38"
                urls.itag38_HD_3072p = url
            Case "37"
                urls.itag37_HD_1080P = url
            Case "22"
                urls.itag22_HD_720P = url
            Case "18"
                urls.itag18_MP4 = url
            Case "46"
                urls.itag46_WEBM_1080P = url
            Case "45"
                urls.itag45_WEBM_720P = url
            Case "44"
                urls.itag44_WEBM_480P = url
            Case "43"
                urls.itag43_WEBM_360p = url
            Case "35"
                urls.itag35_FLV_480P = url
            Case "34"
                urls.itag34_FLV_360P = url
            Case "6"
                urls.itag6_FLV_270P = url
            Case "5"
                urls.itag5_FLV_240P = url
            Case "36"
                urls.itag36_3GP_240P = url
            Case "17"
                urls.itag17_3GP_144P = url
            Case "85"
                urls.itag85_3D_1080P = url
            Case "84"
                urls.itag84_3D_720P = url
            Case "83"
                urls.itag83_3D_480P = url
            Case "82"
                urls.itag82_3D_360P = url
        End Select
    End Sub

    Public Shared Function GetInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo
        Try
            Dim id As String = regGet(url, "(?<=[?&]v=|youtu\.be/|/v/|/embed/)[\w-]+")
            If id = "" Then
                vidInfo.errInfo = ErrorMsg()
                Return vidInfo
            End If
            vidInfo.YouTubeVideoID = id
            Dim html As String = info.keptPage(url)
            If html = "" Then html = PageVideo.Fetch("http://www.youtube.com/watch?v=" & id, vidInfo)
            If html = "" Then Return vidInfo
            Dim formats As List(Of NameValueCollection) = getFormats(html)
            If formats.Count = 0 Then
                RaiseEvent needLogin(url)
                If info.keptPage(url) <> "" Then
                    html = info.keptPage(url)
                    formats = getFormats(html)
                End If
            End If
            PageVideo.ReadTitleAndImage(html, vidInfo)
            vidInfo.Title = vidInfo.Title.Replace(" - YouTube", "")
            If formats.Count = 0 Then
                vidInfo.errInfo = ErrorMsg()
                Return vidInfo
            End If
            Dim urls As New VideoInfo.YouTube
            For Each format As NameValueCollection In formats
                urls.itags.Add(format("itag"))
                setItagUrl(urls, format("itag"), format("url"))
            Next
            vidInfo.YouTubeVideoUrls = urls
            PageVideo.SetLink(vidInfo, formats(0)("url"), If(formats(0)("type"), ""))
        Catch ex As Exception
            vidInfo.errInfo = "Exception:" & ex.Message
        End Try
        Return vidInfo
    End Function
End Class
