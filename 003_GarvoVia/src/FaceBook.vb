' Extracts a title, thumbnail and video URL from a Facebook video page, with a login fallback.
' GetInfo uses HTML cached in info.ht for the URL or else fetches the page, then hands it to
' _real_extract, which parses a JSON 'params' blob. When that fails and the page holds a login
' form, needLogin is raised. Afterwards any HTML cached under the same URL, for example through
' info.addHashTable, is parsed once more.
Imports Newtonsoft.Json.Linq
Imports System.Collections.Generic
Imports System.ComponentModel

Public Class FaceBook

#Region "info"
    Public Class info
        Public Shared ReadOnly Property exampleUrl() As String
            Get
                Return "https://www.facebook.com/photo.php?v=4170872068027"

            End Get
        End Property

        Public Shared Function getContentUrlFromUrl(ByVal url As String)

            Return url

        End Function
        Public Shared Function getVideoUrlFromHtml(ByVal html As String) As String
            ' The pattern matches only the literal key names hd_src or sd_src.
            Return Tools.regGet(html, "hd_src|sd_src")

        End Function
        Public Shared Property loginUrl As String = "https://www.facebook.com/login.php"


        Public Shared ReadOnly Property loginWindowSize() As Size

            Get
                Return New Size(900, 500)

            End Get
        End Property

        Public Shared Property loggedinSuccessFlag As String = "editaccount.php"
        Public Shared Property ht As Collections.Hashtable = Nothing

        Public Shared Property isLoggedIn As Boolean = False

        ''' <summary>
        ''' Keeps one entry per URL. An existing entry is removed first, so a repeat call replaces
        ''' it instead of failing on a duplicate key. The table is created on first use.
        ''' </summary>
        Public Shared Sub addHashTable(ByVal url As String, ByVal html As String)
            If ht Is Nothing Then
                ht = New Collections.Hashtable()
            End If
            If ht.ContainsKey(url) Then
                ht.Remove(url)
            End If
            ht.Add(url, html)
        End Sub

        Public Sub New()

        End Sub

    End Class
#End Region
    Public Shared Event needLogin(ByVal url As String)

    ''' <summary>
    ''' Returns True only when a JSON object was cut from the page. Results come back through the
    ''' ByRef arguments. Any exception is swallowed and gives False, leaving whatever was set before
    ''' it.
    ''' </summary>
    Private Shared Function _real_extract(ByVal url As String, ByVal html As String, ByRef title As String _
      , ByRef image_url As String, ByRef video_url As String) As Boolean

        Try
            ' Holds the digits of 'v=' in the URL, for example 4170872068027 for the example URL.
            ' They only suffix the title; the variable is then reused for the JSON text.
            Dim fmt_map_str As String = Tools.regGet(Tools.regGet(url, "v=\d+"), "\d+")

            title = Tools.getTitle(html)
            If title = "" Then
                title = Tools.RemoveInvalidChars(Tools.RemoveHtmlTags(Tools.regGet(html, "<h2 class=""uiHeaderTitle"">([^<]*)</h2>")))
            End If

            ' Title 'Clip' becomes 'Clip - 4170872068027'. An empty title becomes 'facebook video
            ' - 4170872068027'.
            If Not (fmt_map_str Is Nothing) AndAlso fmt_map_str <> "" Then
                If title = "" Then
                    title = String.Format("facebook video - {0}", fmt_map_str)
                Else
                    title = String.Format("{0} - {1}", title, fmt_map_str)
                End If
            End If

            fmt_map_str = Tools.UrlDecode(Tools.regGet(html, "\[\[""params"".*?\]").Replace("\u0025", "%"))
            fmt_map_str = Tools.regGet(fmt_map_str, "{.*}")
            If fmt_map_str <> "" Then


                Dim info As JObject = JObject.Parse(fmt_map_str)
                image_url = CStr(info("video_data")(0)("thumbnail_src"))

                Dim hd_src As String = CStr(info("video_data")(0)("hd_src"))
                Dim sd_src As String = CStr(info("video_data")(0)("sd_src"))
                ' HD is preferred and SD is used only when HD is empty. If both are empty,
                ' video_url is left unchanged.
                If Not (hd_src Is Nothing) AndAlso hd_src <> "" Then
                    video_url = hd_src
                ElseIf Not (sd_src Is Nothing) AndAlso sd_src <> "" Then
                    video_url = sd_src
                End If


                Return True

            End If

        Catch ex As Exception

        End Try
        Return False
    End Function
    Public Shared Function GetInfo(ByVal Url As String) As VideoInfo
        Dim vidInfo As New VideoInfo()
        Try
            Dim html As String = ""
            ' HTML cached for this exact URL replaces a new request.
            If info.ht IsNot Nothing AndAlso info.ht.ContainsKey(Url) Then
                html = CStr(info.ht(Url))
            Else
                html = EasyHttp.Send(Url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            End If
            If html = "" Then
                vidInfo.errInfo = Func.ErrorMsg
                Return vidInfo
            End If

            If html.StartsWith("Exception") Then
                vidInfo.errInfo = html
                Return vidInfo
            End If

            Dim title As String = ""
            Dim url2 As String = ""
            Dim image As String = ""

            Dim b As Boolean = _real_extract(Url, html, title, image, url2)
            If Not b Then
                'maybe need login
                Dim m As String = Tools.regGet(html, "<form(.*)id=""login_form""(.*)</form>")
                If m <> "" Then
                    ' RaiseEvent runs handlers synchronously, so HTML they cache for Url is
                    ' already visible on the next line.
                    RaiseEvent needLogin(Url)

                    If info.ht IsNot Nothing AndAlso info.ht.ContainsKey(Url) Then
                        html = CStr(info.ht(Url))
                        ' The return value is ignored; the ByRef outputs decide the result below.
                        _real_extract(Url, html, title, image, url2)
                    End If

                End If
            End If

            If GarvoVia.ShowImage Then
                ' Thumbnail failures are swallowed, so they cannot lose an already found video
                ' URL.
                Try
                    If image <> "" Then
                        vidInfo.urlImage = image
                        vidInfo.Image = Tools.GetImage(image)
                    End If
                Catch ex As Exception

                End Try
            End If

            If title <> "" Then
                vidInfo.Title = title
            End If

            If url2 <> "" Then
                vidInfo.urlVideo = Tools.UrlDecode(url2)
                Return vidInfo

            End If
            vidInfo.errInfo = Func.ErrorMsg
            Return vidInfo

        Catch ex As Exception
            vidInfo.errInfo = "Excepion:" + ex.Message
            Return vidInfo
        End Try
    End Function
End Class
