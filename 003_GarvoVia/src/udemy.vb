' Resolves a Udemy lecture address to its best stream. It first reads the public embed page and
' picks the jwplayer source with the largest "NNNp" label. If that fails, it raises needLogin and
' falls back to html stored per address in the nested info class, typically after a login through
' that class's login settings. The nested class also holds the shared address-to-html table,
' filled by addHashTable.
Imports System.Windows.Forms
Imports System.IO


Public Class udemy
    Public Shared Function GetInfo(ByVal url As String) As VideoInfo
        Dim info As New VideoInfo

        Try
            ' The first "/digits" segment gives the id, e.g. ".../#/lecture/69523" gives "69523".
            ' When there is none, any run of 5 to 20 digits is used.
            Dim videoId As String = Tools.regGet(Tools.regGet(url, "\/\d+"), "\d+")
            If videoId = "" Then
                videoId = Tools.regGet(url, "\d{5,20}")
            End If
            If videoId = "" Then
                info.errInfo = "Invalid video URL, for example https://www.udemy.com/how-to-become-a-web-developer-from-scratch/#/lecture/69523"
                Return info
            End If

            Dim videoUrl As String = ""
            Dim pic As String = ""
            Dim mainUrl As New Uri(url)
            ' AbsolutePath excludes the "#" fragment, so
            ' "/how-to-become-a-web-developer-from-scratch/" becomes the slug
            ' "how-to-become-a-web-developer-from-scratch", and videoTitle appends "-69523".
            Dim title As String = Tools.RemoveInvalidChars(mainUrl.AbsolutePath.Replace("/", " ").Trim.Replace(" ", "-"))
            Dim videoTitle As String = String.Format("{0}-{1}", title, videoId)
            Dim playUrl As String = String.Format("https://www.udemy.com/embed/{0}/?params[vars][autostart]=1", videoId)
            Dim html As String

            html = EasyHttp.Send(playUrl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

            If Not html = "" Then
                Dim maxSize As Integer = 0
                ' The lazy match takes the jwplayer(...) call up to its first closing parenthesis.
                ' Backslashes are removed so escaped slashes in addresses become plain.
                Dim videoInfoStr As String = Tools.regGet(html, "jwplayer\([\s\S]+?\)").Replace("\", "").Trim

                If Not videoInfoStr = "" Then
                    Dim rightVideoInfoStr As String = Tools.regGet(videoInfoStr, "{.*}")
                    If Not rightVideoInfoStr = "" Then
                        pic = Tools.getUrl(Tools.regGet(rightVideoInfoStr, """image"":"".*?"""))

                        Dim strs As ArrayList = Tools.regGetAll(rightVideoInfoStr, "{""file"":.*?}")
                        For Each str As String In strs
                            Dim tempSizeStr As String = Tools.regGet(Tools.regGet(str, """label"":""\d+p"""), "\d+")
                            Dim tempUrl As String = Tools.getUrl(str)
                            ' The label text is compared with the Integer by numeric conversion.
                            ' With labels 360p then 720p, maxSize goes 0→360→720 and the 720p file
                            ' is kept; entries without a label are skipped.
                            If Not tempSizeStr = "" AndAlso tempSizeStr > maxSize Then
                                maxSize = tempSizeStr
                                videoUrl = tempUrl
                            End If
                        Next
                    End If
                End If
            End If

            If videoUrl = "" Then
                ' Events are raised synchronously, so anything a handler stores through
                ' addHashTable for this exact url is already in ht when the lookup below runs.
                RaiseEvent needLogin(url)

                If Not udemy.info.ht Is Nothing AndAlso udemy.info.ht.ContainsKey(url) Then

                    Dim str As String = udemy.info.ht(url)
                    If videoTitle = "" Then
                        Dim title2 As String = Tools.getTitle(str)
                        If Not title2 = "" Then
                            videoTitle = title2
                        End If
                    End If

                    videoUrl = udemy.info.getVideoUrlFromHtml(str)
                    pic = Tools.regGet(str, "udemyimages.*?jpg")
                    If Not pic = "" Then
                        pic = "https://" & pic
                    End If
                End If
            End If

            If Not videoTitle = "" Then
                info.Title = videoTitle
            End If

            ' urlImage and Image are assigned even when pic is "", whichever path ran.
            If ShowImage Then
                info.urlImage = pic
                info.Image = Tools.GetImage(pic)
            End If


            If Not videoUrl = "" Then
                info.Title = videoTitle
                info.urlVideo = videoUrl
                Return info
            Else
                info.errInfo = ErrorMsg
            End If

            Return info

        Catch ex As Exception
            info.errInfo = "Exception:" & ex.Message
            Return info
        End Try

    End Function

    Public Shared Event needLogin(ByVal url As String)
    ''' <summary>
    ''' Shared settings and state for the logged-in path: login page, window size, a regex matched
    ''' as the logged-in marker, and the url→html table read by GetInfo.
    ''' </summary>
    Public Class info

        Public Shared ReadOnly Property exampleUrl As String
            Get
                Return "https://www.udemy.com/php-mysql-tutorial/#lecture/49077"
            End Get
        End Property

        Public Shared Property loginUrl As String = "https://www.udemy.com/join/login-popup/"

        Public Shared ReadOnly Property loginWindowSize As Size
            Get
                Return New Size(820, 450)
            End Get
        End Property

        ''' <summary>
        ''' A regular expression, not literal text; the escaped parentheses match a
        ''' mixpanel.name_tag('...@...') call.
        ''' </summary>
        Public Shared Property loggedinSuccessFlag As String = "mixpanel.name_tag\('.*@.*'\)"

        ''' <summary>
        ''' Uses the same two-step id extraction as GetInfo and returns the same embed address, or
        ''' "" when no id is found. No return type is declared, so the result is typed as Object.
        ''' </summary>
        Public Shared Function getContentUrlFromUrl(ByVal url As String)

            Dim fileID As String = Tools.regGet(Tools.regGet(url, "\/\d+"), "\d+")
            If fileID = "" Then
                fileID = Tools.regGet(url, "\d{5,20}")
            End If
            If fileID = "" Then
                Return ""
            End If

            Dim contentUrl As String = String.Format("https://www.udemy.com/embed/{0}/?params[vars][autostart]=1", fileID)

            Return contentUrl
        End Function

        Public Shared Function getVideoUrlFromHtml(ByVal html As String) As String
            ' Escaped slashes and "&amp;" are undone so the addresses copied out of the html are
            ' usable.
            html = html.Replace("\", "").Replace("&amp;", "&")

            Dim videoUrl_360 As String = ""
            Dim videoUrl_720 As String = ""

            Dim strs As ArrayList = Tools.regGetAll(html, "{""file"".*?}")
            If strs.Count > 0 Then
                For Each str As String In strs
                    ' A later entry overwrites an earlier one with the same label, so the last
                    ' 720p entry wins. The 360p entry is used only when no 720p entry exists.
                    If str.Contains("720p") Then
                        videoUrl_720 = Tools.getUrl(str)
                    End If

                    If str.Contains("360p") Then
                        videoUrl_360 = Tools.getUrl(str)
                    End If
                Next
            End If

            Dim videoUrl As String = videoUrl_720
            If videoUrl = "" Then
                videoUrl = videoUrl_360
            End If

            Return videoUrl
        End Function

        Public Shared Property ht As Hashtable = Nothing
        Public Shared Property isLoggedIn As Boolean = False
        ''' <summary>
        ''' The table is created on first use. An existing entry for the url is removed first
        ''' because Hashtable.Add throws on a duplicate key, so the newest html always replaces the
        ''' old.
        ''' </summary>
        Public Shared Sub addHashTable(ByVal url As String, ByVal html As String)
            If ht Is Nothing Then
                ht = New Hashtable
            End If

            If ht.ContainsKey(url) Then
                ht.Remove(url)
            End If

            ht.Add(url, html)
        End Sub


    End Class
End Class
