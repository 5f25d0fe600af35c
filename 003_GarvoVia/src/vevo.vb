' Reads Vevo video metadata from the AuthenticateVideo service and turns it into a VideoInfo or a
' set of loose fields. getJsonObjectFromUrl takes a code from the page URL and returns the parsed
' service reply, or Nothing on any error. Both getJsonInformation and getInfo call it and branch
' on isApproved. getInfo then walks the videoVersions, parses the XML rendition list, checks each
' rendition URL over the network and picks the best tier it finds. A blocked video instead gets a
' logged region notice and a title built from the URL path.
Imports Newtonsoft.Json.Linq
Imports System.Collections
Imports System.Web
Imports System.Xml
Imports System.Runtime.CompilerServices

Public Class vevo


    ''' <summary>
    ''' Any failure, whether from a bad URL, a fetch or unparsable JSON, is swallowed and yields
    ''' Nothing. Callers then throw on their first index into the result, and their own Catch
    ''' handles it.
    ''' </summary>
    Private Shared Function getJsonObjectFromUrl(ByVal url As String) As JObject
        Try

            Dim uri As New Uri(url)
            ' The code is the first run of capital letters followed by digits in the path, so
            ' /watch/a/b/ABC123 gives ABC123. Lowercase path parts never match.
            Dim code As String = Tools.regGet(uri.AbsolutePath, "[A-Z]+\d+")
            ' The query string is only consulted when the path has no such code. videoId is
            ' preferred over video, and if neither is present the service is still called with an
            ' empty isrc.
            If code = "" Then
                Dim dic As Hashtable = Tools.parseQueryString(uri)
                If dic.ContainsKey("videoId") Then
                    code = dic("videoId")
                ElseIf dic.ContainsKey("video") Then
                    code = dic("video")
                End If
            End If

            Dim urlVideoInfo As String = String.Format("http://videoplayer.vevo.com/VideoService/AuthenticateVideo?isrc={0}", code)
            Dim strData As String = VideoSearch.GetHtmlFromCache(urlVideoInfo)
            Dim json As JObject = JObject.Parse(strData)
            Return json

        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True and fills the ByRef fields only for an approved video. False covers both a
    ''' refusal and any exception, including the Nothing JSON case, so callers cannot tell the two
    ''' apart.
    ''' </summary>
    Shared Function getJsonInformation(ByVal url As String, ByRef title As String, ByRef duration As String, ByRef artist As String, ByRef geners As String) As Boolean
        Try
            Dim json As JObject = getJsonObjectFromUrl(url)
            Dim approved As String = json("isApproved").ToString.ToLower.Trim
            If approved = "false" Then
                Return False
            Else
                title = RemoveInvalidChars(json("video").Item("title").ToString.Trim)
                ' Only the digits of duration are kept before formatting. A value that is not
                ' numeric is left as extracted.
                duration = regGet(json("video").Item("duration").ToString.Trim, "\d+")
                If IsNumeric(duration) Then
                    duration = Tools.FormatTimeFromSecondsToHHMMSS(duration, False)
                End If
                ' Artist and genres sit in their own Try blocks, so a missing list leaves that
                ' field unchanged without losing title and duration.
                Try
                    Dim artists As JArray = json("video").Item("mainArtists")
                    If artists.Count > 0 Then
                        artist = artists(0).Item("artistName").ToString
                    End If
                Catch ex As Exception
                End Try
                Try
                    Dim genersJson As JArray = json("video").Item("genres")
                    For Each valueGeners As JToken In genersJson.Children()
                        ' Genres are appended to whatever the caller passed in. For Pop and Rock
                        ' the loop builds ", Pop, Rock", and the two trims below reduce it to
                        ' "Pop, Rock".
                        geners &= ", " & valueGeners.ToString
                    Next
                    geners = geners.Trim(",").Trim
                Catch ex As Exception

                End Try

                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    Shared Function getInfo(ByVal url As String) As VideoInfo

        Dim result As New VideoInfo()

        Try
            Dim title As String = "", image As String = ""

            Dim json As JObject = getJsonObjectFromUrl(url)


            ' Only the exact strings false and true are handled. Any other value returns a
            ' VideoInfo with neither a title nor an error set.
            Dim approved As String = json("isApproved").ToString.ToLower.Trim
            If approved = "false" Then
                Dim statusMessage As String = json("statusMessage").ToString
                Dim countryCode As String = json("countryCode").ToString
                result.addLogs("")
                result.addLogs("isApproved   : " & approved)
                result.addLogs("countryCode  : " & countryCode)
                result.addLogs("errorMessage : " & "Sorry! The page you are looking for is not available in your region.")
                result.addLogs("statusMessage: " & statusMessage)

                Dim uri As New Uri(url)
                If uri.AbsolutePath.StartsWith("/watch") Then
                    ' Segments keep their trailing slash, so /watch/a/b/c yields "/", "watch/",
                    ' "a/", "b/", "c". The title is joined from the last three of these and passed
                    ' through RemoveInvalidChars. Five segments means at least four path parts.
                    If uri.Segments.Length >= 5 Then
                        title = RemoveInvalidChars(String.Format("{0} - {1} - {2}", uri.Segments(2), uri.Segments(3), uri.Segments(4)))
                        result.Title = title
                    End If
                End If
                result.errInfo = ErrorMsg
            ElseIf approved = "true" Then
                title = RemoveInvalidChars(json("video")("title").ToString.Trim)
                image = json("video")("imageUrl").ToString.Trim

                If ShowImage Then
                    If image <> "" Then
                        result.urlImage = image
                        result.Image = Tools.GetImage(image)
                    End If
                End If

                If title <> "" Then
                    result.Title = title
                End If


                Dim videoVersions As JArray = json("video")("videoVersions")
                Dim urlVideo As String = ""
                Dim VevoVideoUrls As New VideoInfo.Vevo
                Dim sourceType, data As String
                For Each valueVideoVersions As JToken In videoVersions.Children()
                    sourceType = valueVideoVersions("sourceType").ToString
                    data = valueVideoVersions("data").ToString

                    ' Only versions whose sourceType converts to 2 and that carry data are used.
                    ' Their data holds an XML document of renditions, and other source types are
                    ' skipped.
                    If sourceType = 2 AndAlso data <> "" Then
                        Dim doc As New XmlDocument()
                        ' With no resolver, loading the string cannot fetch external DTDs or
                        ' entities referenced by the XML.
                        doc.XmlResolver = Nothing
                        doc.Load(Tools.GetStreamFromString(data))

                        Dim nodes As XmlNodeList = doc.SelectNodes("/renditions/rendition")

                        If nodes.Count > 0 Then
                            For Each node As XmlNode In nodes
                                Dim source_type As String = node.Attributes("name").Value.Trim
                                Dim src As String = node.Attributes("url").Value
                                Dim quality_type As String = node.Attributes("frameWidth").Value

                                Dim err As String = ""
                                ' Every rendition URL is probed over the network and logged before
                                ' it is classified, so a long list means many requests; invalid
                                ' URLs are never stored.
                                Dim isValidUrl As Boolean = EasyHttp.isValideVideoUrl(src, "", err)
                                result.addLogs(String.Format("check url: {0} => {1} {2}", src, isValidUrl, err).Trim)
                                If isValidUrl Then
                                    ' -1 marks a rendition that fits no tier. It stays
                                    ' unclassified and is kept out of the urls map below.
                                    Dim videoFromat As VevoVideoFromat = -1

                                    ' A High rendition counts as HD only if its URL contains 1920,
                                    ' 1280 or 720; otherwise it is ignored. In each tier the first
                                    ' valid URL wins and later ones are not stored in the tier
                                    ' field.
                                    If source_type = "High" AndAlso (src.Contains("1920") OrElse src.Contains("1280") OrElse src.Contains("720")) Then
                                        If VevoVideoUrls.urlHD = "" Then
                                            VevoVideoUrls.urlHD = src
                                        End If
                                        videoFromat = VevoVideoFromat.videoHD
                                    End If

                                    If source_type = "Med" Then
                                        If VevoVideoUrls.urlSD = "" Then
                                            VevoVideoUrls.urlSD = src
                                        End If
                                        videoFromat = VevoVideoFromat.videoSD
                                    End If

                                    If source_type = "Low" Then
                                        If VevoVideoUrls.urlLD = "" Then
                                            VevoVideoUrls.urlLD = src
                                        End If

                                        videoFromat = VevoVideoFromat.videoLD
                                    End If


                                    ' urls collects every classified valid URL with its tier,
                                    ' keyed by URL so a repeated rendition is added once.
                                    If videoFromat >= 0 AndAlso Not VevoVideoUrls.urls.ContainsKey(src) Then
                                        VevoVideoUrls.urls.Add(src, videoFromat)
                                    End If

                                    ' Once both HD and SD are known the search stops, first in the
                                    ' rendition loop and then, below, in the version loop. LD is
                                    ' therefore often never probed.
                                    If VevoVideoUrls.urlHD <> "" AndAlso VevoVideoUrls.urlSD <> "" Then
                                        result.addLogs("check url OK")
                                        result.addLogs("urlHD: " & VevoVideoUrls.urlHD)
                                        result.addLogs("urlSD: " & VevoVideoUrls.urlSD)
                                        Exit For
                                    End If
                                End If
                            Next

                            If VevoVideoUrls.urlHD <> "" AndAlso VevoVideoUrls.urlSD <> "" Then
                                Exit For
                            End If
                        End If
                    End If
                Next

                ' Preference order is HD, then SD, then LD. The full VevoVideoUrls set is attached
                ' only when at least one of them was found.
                urlVideo = VevoVideoUrls.urlHD
                If urlVideo = "" Then
                    urlVideo = VevoVideoUrls.urlSD
                End If

                If urlVideo = "" Then
                    urlVideo = VevoVideoUrls.urlLD
                End If

                If urlVideo <> "" Then
                    result.VevoVideoUrls = VevoVideoUrls
                    result.urlVideo = Tools.UrlDecode(urlVideo)
                Else
                    result.errInfo = ErrorMsg
                End If

            End If

            Return result
        Catch ex As Exception
            result.errInfo = "Excepion:" & ex.Message
        End Try

        Return result
    End Function

End Class
