''' <summary>
''' Fetches the subtitle tracks of a YouTube video in two stages. First it requests a track list for
''' the video ID and parses each track element of the XML into a subtitleInfo. Then, for each parsed
''' track, it builds an SRT download URL from the track's language code and name, and stores both
''' the URL and the downloaded text on the same object. All requests are synchronous, so one call
''' makes one list request plus one request per track.
''' </summary>
Public Class YouTubeSubtitle

    Public Class subtitleInfo
        Public Property id() As String = ""
        Public Property name() As String = ""
        Public Property code() As String = ""
        Public Property original() As String = ""
        Public Property translated() As String = ""
        Public Property subUrl() As String = ""
        Public Property subContent() As String = ""

    End Class

    Public Shared Function get_available_subtitles(videoID As String) As subtitleInfo()

        Dim sURL As String = String.Format("http://video.google.com/timedtext?hl=en&type=list&v={0}", videoID)

        ' A reply that is empty or starts with "Exception" counts as a failed request below, and
        ' retval stays Nothing.
        Dim content As String = EasyHttp.Send(sURL, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

        Dim retvalCount As Integer = 0
        Dim retval() As subtitleInfo = Nothing
        'Sample:
        'http://video.google.com/timedtext?hl=en&type=list&v=aaWn67RHoHI
        '<transcript_list docid="4478629676105978306">
        '  <track id="2" name="" lang_code="en" lang_original="English" lang_translated="English"/>
        '  <track id="0" name="" lang_code="zh-CN" lang_original="中文（简体）" lang_translated="中文（简体）"/>
        '</transcript_list>


        If content <> "" AndAlso Not content.StartsWith("Exception") Then
            'xml 
            Dim xmlDoc As New System.Xml.XmlDocument()
            ' With no resolver, loading the XML does not fetch any external resources it refers
            ' to.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(Tools.GetStreamFromString(content))
            Dim nodeList As System.Xml.XmlNodeList = xmlDoc.SelectNodes("/transcript_list/track")
            If nodeList.Count > 0 Then
                For Each node As System.Xml.XmlNode In nodeList
                    ' The array grows by one slot per track, so two track nodes leave it with
                    ' length 2, at indexes 0 and 1.
                    ReDim Preserve retval(retvalCount)
                    retval(retvalCount) = New subtitleInfo
                    With retval(retvalCount)
                        .id = node.Attributes("id").Value
                        .name = node.Attributes("name").Value
                        .code = node.Attributes("lang_code").Value
                        .original = node.Attributes("lang_original").Value
                        .translated = node.Attributes("lang_translated").Value
                    End With
                    retvalCount = retvalCount + 1
                Next
            End If
        End If
        If Not retval Is Nothing AndAlso retval.Length > 0 Then


            For Each sub_track As subtitleInfo In retval
                ' Code and name are escaped for the query string; for code zh-CN and an empty
                ' name, the URL ends in lang=zh-CN&v=<id>&fmt=srt&name=.
                Dim subUrl As String = String.Format("http://www.youtube.com/api/timedtext?lang={0}&v={1}&fmt={2}&name={3}", Uri.EscapeDataString(sub_track.code), videoID, "srt", Uri.EscapeDataString(sub_track.name))
                sub_track.subUrl = subUrl
                sub_track.subContent = EasyHttp.Send(subUrl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            Next


        End If

        ' When no track is found this returns Nothing rather than an empty array.
        Return retval
    End Function

End Class
