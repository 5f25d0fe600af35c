''' <summary>
''' Holds only Shared members and nested classes. Nothing is instantiated or cached, so each call
''' builds its string again. Each nested class covers one product and takes the interface language
''' name as lang; an unlisted lang falls through to a default value.
''' </summary>
Public Class CommProduct
    ''' <summary>
    ''' The year is read from the local clock on every Get, so the end of the range follows the
    ''' machine date: a clock in year N gives "2008 - N".
    ''' </summary>
    Public Shared ReadOnly Property Copyright() As String
        Get
            ' Now is the local date and time, so the end year follows the machine's clock and time
            ' zone, not UTC. A clock just before midnight at year end still shows the old year.
            ' The start year is a literal, so a clock in that same year gives "2008 - 2008", and a
            ' clock set before it gives a range that runs backwards.
            Return String.Format("Copyright(c) 2008 - {0} Zenvitor. All Rights Reserved", Now.Year.ToString())
        End Get
    End Property
    ''' <summary>
    ''' Product-independent support page. With no As clause the declared return type is Object,
    ''' though every branch returns a string. Anything outside the listed keys, including Nothing or
    ''' "", gets the English page. Regional entries end in "/support/", while the default ends in
    ''' "support/support.html".
    ''' </summary>
    Public Shared Function getSupportUrl(ByVal lang As String)
        ' Both the English key and a native alias ("Deutsch", "Nederlands") are accepted, and
        ' "PortugueseBrazil" shares the br host with the alias "Portugese". ChineseSimplified maps
        ' to the hk host and ChineseTraditional to tw. The same key set is repeated in every
        ' product class below, so a new language has to be added to each Select separately.
        Select Case lang
            ' Select Case on a String compares by the Option Compare setting. Under the default
            ' Binary mode the match is exact and case-sensitive, so "french" or "FRENCH" reaches
            ' Case Else and gets the English page. Cases are tested from the top and the first
            ' match returns, so a key listed twice would only ever use its first entry.
            Case "French"
                Return "http://fr.vendor.example/support/"
            ' A Case with several values matches any one of them. For example,
            ' getSupportUrl("Deutsch") and getSupportUrl("German") both return the de support
            ' folder, so callers can pass either the English or the native name.
            Case "German", "Deutsch"
                Return "http://de.vendor.example/support/"
            Case "Italian"
                Return "http://it.vendor.example/support/"
            Case "Spanish"
                Return "http://es.vendor.example/support/"
            Case "PortugueseBrazil", "Portugese"
                Return "http://br.vendor.example/support/"
            Case "Japanese"
                Return "http://jp.vendor.example/support/"
            Case "Dutch", "Nederlands"
                Return "http://nl.vendor.example/support/"
            Case "ChineseSimplified"
                ' ChineseSimplified returns the hk folder and ChineseTraditional the tw folder. A
                ' culture code such as "zh-CN" matches neither and gets the English page, because
                ' only the exact names in the Case lists are recognized.
                Return "http://hk.vendor.example/support/"
            Case "ChineseTraditional"
                Return "http://tw.vendor.example/support/"
            ' "English" and "Polish" both reach this branch because neither is in any Case list.
            ' No class in this file has "English" as a key, so English users always get the
            ' defaults.
            Case Else
                Return "http://www.vendor.example/support/support.html"
        End Select
    End Function
    ''' <summary>
    ''' Feed address built from the application's display name, so the file name on the server must
    ''' match the rule below.
    ''' </summary>
    Public Shared Function getUpdateUrl(ByVal appName As String) As String
        Return "http://support.vendor.example/update/" + appName.Replace(" ", "-").ToLower.Trim + ".xml"
    End Function
    ''' <summary>
    ''' Uses the same name rule as getUpdateUrl, so one app's update and news feeds share a file
    ''' name in different folders; a change to the rule has to be made in both.
    ''' </summary>
    Public Shared Function getNewsUrl(ByVal appName As String) As String
        Return "http://support.vendor.example/news/" + appName.Replace(" ", "-").ToLower.Trim + ".xml"
    End Function

#Region "流媒体录音软件"
    ''' <summary>
    ''' Two members depend on this class. AudioRecorderPro.UrlPurchase returns this class's
    ''' UrlPurchase result, and ShareText here is built from Name, so the Japanese and Chinese names
    ''' also shape the share sentence.
    ''' </summary>
    Public Class StreamingAudioRecorder
        ''' <summary>
        ''' Only Japanese and the two Chinese keys get a translated name; every other language,
        ''' European ones included, gets the English name.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            ' Only three keys are listed, so "Deutsch", "Nederlands" and the Portuguese keys fall
            ' to Case Else along with unknown values. A new European translation needs a Case
            ' here, and ShareText picks it up with no further change.
            Select Case lang
                Case "Japanese"
                    Return "ストリーミング音声録音ソフト"
                Case "ChineseSimplified"
                    Return "录音精灵"
                Case "ChineseTraditional"
                    Return "錄音精靈"
                Case Else
                    Return "Streaming Audio Recorder"
            End Select
        End Function
        ''' <summary>
        ''' AudioRecorderPro.UrlHome returns these same addresses from its own copy of the list, so
        ''' edits here do not reach it.
        ''' </summary>
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/streaming-audio-recorder.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/audio-aufnahme-software.html"
                Case "Italian"
                    Return "http://it.vendor.example/registratore-audio-in-streaming"
                Case "Spanish"
                    Return "http://es.vendor.example/grabador-de-audio"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/gravador-de-audio"
                ' ChineseSimplified goes to the hk host here, as in getSupportUrl, so the hk and
                ' tw pages for this product differ only in host.
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/streaming-audio-recorder"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/streaming-audio-recorder"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/streaming-audio-recorder"
                Case "Japanese"
                    Return "http://jp.vendor.example/streaming-audio-recorder"
                Case Else
                    Return "http://www.vendor.example/streaming-audio-recorder.html"
            End Select
        End Function
        ''' <summary>
        ''' AudioRecorderPro.UrlPurchase returns this method's result, so changing an address here
        ''' also changes that product's store link. FreeAudioRecorder.UrlPurchase holds an identical
        ''' but separate list that is not affected.
        ''' </summary>
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            ' The path is the same on every host and only the host changes, so the ten branches
            ' give ten distinct addresses. Example: "Portugese" and "PortugueseBrazil" both give
            ' the br order page.
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/store/order-streaming-audio-recorder.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/store/order-streaming-audio-recorder.html"
                Case "Italian"
                    Return "http://it.vendor.example/store/order-streaming-audio-recorder.html"
                Case "Spanish"
                    Return "http://es.vendor.example/store/order-streaming-audio-recorder.html"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/store/order-streaming-audio-recorder.html"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/store/order-streaming-audio-recorder.html"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/store/order-streaming-audio-recorder.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/store/order-streaming-audio-recorder.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/store/order-streaming-audio-recorder.html"
                Case Else
                    Return "http://www.vendor.example/store/order-streaming-audio-recorder.html"
            End Select
        End Function
        ''' <summary>
        ''' The prefix stays English for every language, and only the product name is localized.
        ''' Example: "Japanese" gives "Listen and record radio with ストリーミング音声録音ソフト".
        ''' </summary>
        Public Shared Function ShareText(ByVal lang As String) As String
            ' Name returns a literal on every branch, so the result is never just the prefix.
            ' Example: "French" gives "Listen and record radio with Streaming Audio Recorder",
            ' because Name has no French case.
            Return "Listen and record radio with " & Name(lang)
        End Function
    End Class
#End Region

#Region "流媒体录音软件"
    ''' <summary>
    ''' Every member ignores lang and returns the same value for all languages.
    ''' </summary>
    Public Class StreamingMusicRecorder
        Public Shared Function Name(ByVal lang As String) As String
            Return "Streaming Music Recorder"
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            ' The home page is the bare site-a root with no path. UrlPurchase below adds a path on
            ' the same host, so a change of host has to be made in both methods.
            Return "http://www.site-a.example"
        End Function
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            Return "http://www.site-a.example/order-music-recorder"
        End Function
        Public Shared Function ShareText(ByVal lang As String) As String
            ' Because Name is fixed, every lang gives "Listen and record radio with Streaming
            ' Music Recorder".
            Return "Listen and record radio with " & Name(lang)
        End Function
    End Class
#End Region

#Region "Free Music Downloader"
    ''' <summary>
    ''' Every member ignores lang and returns the same value for all languages.
    ''' </summary>
    Public Class FreeMusicDownloader
        Public Shared Function Name(ByVal lang As String) As String
            Return "Free Music Downloader"
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            ' Like StreamingMusicRecorder, this product uses its own host, site-b, rather than the
            ' vendor's regional hosts. UrlPurchase uses the same host with an order path.
            Return "http://www.site-b.example"
        End Function
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            Return "http://www.site-b.example/order-free-music-downloader"
        End Function
        Public Shared Function ShareText(ByVal lang As String) As String
            ' With Name fixed, the text is "Listen and record radio with Free Music Downloader"
            ' for any lang. It uses the same prefix literal as the recorder classes.
            Return "Listen and record radio with " & Name(lang)
        End Function
    End Class
#End Region
#Region "YouTube To MP3"
    ''' <summary>
    ''' Name ignores lang.
    ''' </summary>
    Public Class YouTubeToMP3
        ''' <summary>
        ''' The other members of this class still vary by language, so callers can get a localized
        ''' home or store page together with this English name.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Return "YouTube To MP3"
        End Function
        ''' <summary>
        ''' There are no Chinese cases here or in UrlPurchase, so both Chinese keys get the English
        ''' pages.
        ''' </summary>
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/convertisseur-youtube-vers-mp3.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/youtube-zu-mp3.html"
                Case "Italian"
                    Return "http://it.vendor.example/youtube-music-in-mp3"
                Case "Spanish"
                    Return "http://es.vendor.example/conversor-de-youtube-a-mp3"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/conversor-do-youtube-para-mp3"
                Case "Japanese"
                    Return "http://jp.vendor.example/youtube-to-mp3.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/youtube-naar-mp3"
                Case Else
                    Return "http://www.vendor.example/youtube-to-mp3.html"
            End Select
        End Function
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            ' This uses the same seven-language key set as UrlHome, so any lang with a localized
            ' home page also gets a localized store page. Only the host differs among the
            ' branches.
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/store/order-youtube-to-mp3.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/store/order-youtube-to-mp3.html"
                Case "Italian"
                    Return "http://it.vendor.example/store/order-youtube-to-mp3.html"
                Case "Spanish"
                    Return "http://es.vendor.example/store/order-youtube-to-mp3.html"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/store/order-youtube-to-mp3.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/store/order-youtube-to-mp3.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/store/order-youtube-to-mp3.html"
                Case Else
                    Return "http://www.vendor.example/store/order-youtube-to-mp3.html"
            End Select
        End Function
        Public Shared Function ShareText(ByVal lang As String) As String
            ' Example: any lang gives "Download MP3 files from YouTube easily with YouTube To
            ' MP3", because Name ignores its argument.
            Return "Download MP3 files from YouTube easily with " & Name(lang)
        End Function
    End Class
#End Region
#Region "YouTube Music Converter"
    ''' <summary>
    ''' Name ignores lang.
    ''' </summary>
    Public Class YouTubeMusicConverter
        ''' <summary>
        ''' The name is fixed, but UrlHome and UrlPurchase below localize seven languages. A caller
        ''' can therefore get this English name with, for example, a French store link.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Return "YouTube Music Converter"
        End Function
        ''' <summary>
        ''' The localized branches return exactly the pages of YouTubeToMP3.UrlHome, and only the
        ''' default differs. The two lists are separate copies.
        ''' </summary>
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/convertisseur-youtube-vers-mp3.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/youtube-zu-mp3.html"
                Case "Italian"
                    Return "http://it.vendor.example/youtube-music-in-mp3"
                Case "Spanish"
                    Return "http://es.vendor.example/conversor-de-youtube-a-mp3"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/conversor-do-youtube-para-mp3"
                Case "Japanese"
                    Return "http://jp.vendor.example/youtube-to-mp3.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/youtube-naar-mp3"
                Case Else
                    ' Example: "Spanish" gives the same address as
                    ' YouTubeToMP3.UrlHome("Spanish"), while "Polish" gives this converter page
                    ' rather than the youtube-to-mp3 page.
                    Return "http://www.vendor.example/youtube-music-converter.html"
            End Select
        End Function
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            ' This has the same seven keys as UrlHome and no Chinese case, so both Chinese keys
            ' land on the www store page. The path order-youtube-music-converter.html is the same
            ' in every branch.
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/store/order-youtube-music-converter.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/store/order-youtube-music-converter.html"
                Case "Italian"
                    Return "http://it.vendor.example/store/order-youtube-music-converter.html"
                Case "Spanish"
                    Return "http://es.vendor.example/store/order-youtube-music-converter.html"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/store/order-youtube-music-converter.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/store/order-youtube-music-converter.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/store/order-youtube-music-converter.html"
                Case Else
                    Return "http://www.vendor.example/store/order-youtube-music-converter.html"
            End Select
        End Function
        Public Shared Function ShareText(ByVal lang As String) As String
            ' Because Name is fixed, every lang gives "Download MP3 files from YouTube easily with
            ' YouTube Music Converter".
            Return "Download MP3 files from YouTube easily with " & Name(lang)
        End Function
    End Class
#End Region
#Region "视频下载王"
    ''' <summary>
    ''' UrlHome always returns the site-c page, whatever the language.
    ''' </summary>
    Public Class VideoDownloadCapture
        ''' <summary>
        ''' Only Japanese and the two Chinese keys are translated; every European key, aliases
        ''' included, gets the English name. ShareText below calls this method, so the share
        ''' sentence is localized for those same three keys only.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Select Case lang
                Case "Japanese"
                    Return "動画ダウンロード無双"
                Case "ChineseSimplified"
                    Return "Zenvitor视频下载王"
                Case "ChineseTraditional"
                    Return "Zenvitor影片下載王"
                Case Else
                    Return "Video Download Capture"
            End Select
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            ' There are no regional branches here, unlike UrlPurchase and UrlSupport, so the home
            ' link stays on site-c for every language.
            Return "http://www.site-c.example"
        End Function
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            ' This is the fallback. The Select below has no Case Else, so any language not listed,
            ' including Nothing or an empty string, keeps this site-c comparison page instead of a
            ' www store page.
            Dim url As String = "http://www.site-c.example/video-download-compare"
            ' Each Case reassigns url, and a VB Select runs at most one branch, so either one
            ' regional address or the preset value survives. Example: "Nederlands" matches the
            ' Dutch case and yields the nl store page, while "English" matches nothing and keeps
            ' the site-c comparison page.
            Select Case lang
                Case "French"
                    ' The regional branches differ only in host. The path
                    ' order-video-download-capture.html is the same in each of the nine
                    ' assignments.
                    url = "http://fr.vendor.example/store/order-video-download-capture.html"
                Case "German", "Deutsch"
                    url = "http://de.vendor.example/store/order-video-download-capture.html"
                Case "Italian"
                    url = "http://it.vendor.example/store/order-video-download-capture.html"
                Case "Spanish"
                    url = "http://es.vendor.example/store/order-video-download-capture.html"
                Case "PortugueseBrazil", "Portugese"
                    url = "http://br.vendor.example/store/order-video-download-capture.html"
                Case "Japanese"
                    url = "http://jp.vendor.example/store/order-video-download-capture.html"
                Case "ChineseSimplified"
                    url = "http://hk.vendor.example/store/order-video-download-capture.html"
                Case "ChineseTraditional"
                    url = "http://tw.vendor.example/store/order-video-download-capture.html"
                Case "Dutch", "Nederlands"
                    url = "http://nl.vendor.example/store/order-video-download-capture.html"
            End Select
            ' The single exit after the Select is what lets the preset value through when no Case
            ' assigned one. Turning the assignments into Return statements would need an explicit
            ' Case Else to keep the site-c fallback.
            Return url
        End Function
        ''' <summary>
        ''' Affiliate form of the purchase link. It starts from the one-argument UrlPurchase and
        ''' wraps it only when both AffiliateID and AffiliateName hold something other than
        ''' whitespace; otherwise the plain store address comes back unchanged.
        ''' </summary>
        Public Shared Function UrlPurchase(ByVal lang As String, ByVal versionNumber As String, ByVal AffiliateID As String, _
                                           ByVal AffiliateName As String) As String
            ' VB picks the one-argument overload by argument count, so this calls the plain store
            ' lookup above and does not recurse. The value it returns is also the result if the
            ' affiliate step is skipped or throws.
            Dim url As String = UrlPurchase(lang)
            ' The whitespace test trims only for the check; the untrimmed values go into the
            ' address. If AffiliateID or AffiliateName is Nothing, Trim throws, the empty Catch
            ' absorbs it, and the plain store address from UrlPurchase(lang) is returned.
            Try
                'affiliate name
                If AffiliateID.Trim() <> "" AndAlso AffiliateName.Trim() <> "" Then
                    ' None of the addresses from UrlPurchase(lang) contains "?", so this "?"
                    ' starts the query string, and AffiliateName goes in as a bare item with no
                    ' key. Example: the fr store page with AffiliateName "abc" and versionNumber
                    ' "2" becomes the fr page followed by "?abc&v=2". String.Format writes a
                    ' Nothing versionNumber as empty, which gives "&v=".
                    url = String.Format("{0}?{1}&v={2}", url, AffiliateName, versionNumber)
                    ' Step two must follow step one: PATH carries the whole address built above,
                    ' version and affiliate name included, and AFFSRC repeats AffiliateName. Only
                    ' that inner address passes through tools.UrlEncode; AffiliateID and
                    ' AffiliateName are placed into the outer query as given. If this line throws,
                    ' url already holds the step-one address, and that is what gets returned.
                    url = String.Format("https://secure.avangate.com/affiliate.php?ACCOUNT=YOUR_ACCOUNT&AFFILIATE={0}&PATH={1}&AFFSRC={2}", AffiliateID, tools.UrlEncode(url), AffiliateName)
                End If
            Catch ex As Exception
            End Try
            ' Return sits after the Try block, so it runs whether or not the Catch fired. The
            ' caller gets a string either way, and the return type does not show whether wrapping
            ' happened.
            Return url
        End Function
        ''' <summary>
        ''' Same regional hosts as CommProduct.getSupportUrl, but without the trailing slash. The
        ''' default here is "/support" rather than "support/support.html".
        ''' </summary>
        Public Shared Function UrlSupport(ByVal lang As String) As String
            ' Each regional branch returns the host followed by "/support", with no trailing
            ' slash. A caller that appends a path has to supply its own separator.
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/support"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/support"
                Case "Italian"
                    Return "http://it.vendor.example/support"
                Case "Spanish"
                    Return "http://es.vendor.example/support"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/support"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/support"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/support"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/support"
                Case "Japanese"
                    Return "http://jp.vendor.example/support"
                Case Else
                    Return "http://www.vendor.example/support"
            End Select
        End Function
        ''' <summary>
        ''' Only French and Japanese have their own forum; every other language, German included,
        ''' gets the English forum.
        ''' </summary>
        Public Shared Function UrlForum(ByVal lang As String) As String
            ' The French, Japanese and default forum pages here are different addresses from those
            ' in ScreenRecorderPro.UrlForum, so the video and screen products point to separate
            ' forums.
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/forum/telecharger-la-video-f3.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/forum/video-download-faq-f5.html"
                Case Else
                    Return "http://www.vendor.example/forum/video-download-faq-f1.html"
            End Select
        End Function
        Public Shared Function ShareText(ByVal lang As String) As String
            ' Example: "ChineseTraditional" gives "Listen and record radio with " followed by the
            ' traditional Chinese name from Name. Any European key gets the English name appended.
            Return "Listen and record radio with " & Name(lang)
        End Function
    End Class
#End Region
#Region "视频录制软件"
    ''' <summary>
    ''' Name and UrlHome ignore lang.
    ''' </summary>
    Public Class StreamingVideoRecorder
        Public Shared Function Name(ByVal lang As String) As String
            Return "Streaming Video Recorder"
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            ' There are no language branches, so the home page is the English product page for
            ' every lang, even though UrlPurchase below sends the listed languages to regional
            ' store hosts.
            Return "http://www.vendor.example/streaming-video-recorder.html"
        End Function
        ''' <summary>
        ''' There is no ChineseSimplified case, so that key gets the www store page while
        ''' ChineseTraditional gets the tw one.
        ''' </summary>
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/store/order-streaming-video-recorder.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/store/order-streaming-video-recorder.html"
                Case "Italian"
                    Return "http://it.vendor.example/store/order-streaming-video-recorder.html"
                Case "Spanish"
                    Return "http://es.vendor.example/store/order-streaming-video-recorder.html"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/store/order-streaming-video-recorder.html"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/store/order-streaming-video-recorder.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/store/order-streaming-video-recorder.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/store/order-streaming-video-recorder.html"
                Case Else
                    Return "http://www.vendor.example/store/order-streaming-video-recorder.html"
            End Select
        End Function
        ''' <summary>
        ''' Same addresses as VideoDownloadCapture.UrlSupport, held as a separate copy.
        ''' </summary>
        Public Shared Function UrlSupport(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/support"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/support"
                Case "Italian"
                    Return "http://it.vendor.example/support"
                Case "Spanish"
                    Return "http://es.vendor.example/support"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/support"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/support"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/support"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/support"
                Case "Japanese"
                    Return "http://jp.vendor.example/support"
                Case Else
                    Return "http://www.vendor.example/support"

            End Select
        End Function
        ''' <summary>
        ''' These are the same three addresses as VideoDownloadCapture.UrlForum, held in a separate
        ''' list, so an edit to one is not reflected in the other.
        ''' </summary>
        Public Shared Function UrlForum(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/forum/telecharger-la-video-f3.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/forum/video-download-faq-f5.html"
                Case Else
                    Return "http://www.vendor.example/forum/video-download-faq-f1.html"
            End Select
        End Function
    End Class
#End Region
#Region "Audio Recorder Pro"
    ''' <summary>
    ''' The Chinese names here are the same strings as StreamingAudioRecorder's Chinese names.
    ''' </summary>
    Public Class AudioRecorderPro
        ''' <summary>
        ''' Unlike StreamingAudioRecorder.Name, each listed European language gets a translated name
        ''' here. Only keys outside the list, Nothing or an empty string reach the English name.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Select Case lang
                Case "German", "Deutsch"
                    Return "Audiorekorder Pro"
                Case "French"
                    Return "Enregistreur audio Pro"
                Case "Italian"
                    Return "Registratore Audio Pro"
                Case "PortugueseBrazil", "Portugese"
                    Return "Gravador de áudio Pro"
                Case "Spanish"
                    Return "Grabadora de Audio"
                Case "Japanese"
                    Return "音声録音プロ"
                Case "ChineseSimplified"
                    Return "录音精灵"
                Case "ChineseTraditional"
                    Return "錄音精靈"
                Case "Dutch", "Nederlands"
                    Return "Audiorecorder Pro"
                Case Else
                    Return "Audio Recorder Pro"
            End Select
        End Function
        ''' <summary>
        ''' Same addresses as StreamingAudioRecorder.UrlHome, held as a separate list.
        ''' </summary>
        Public Shared Function UrlHome(ByVal lang As String) As String
            ' The cases are ordered differently from StreamingAudioRecorder.UrlHome, but each key
            ' appears in only one Case, so the order changes no result.
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/streaming-audio-recorder.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/audio-aufnahme-software.html"
                Case "Italian"
                    Return "http://it.vendor.example/registratore-audio-in-streaming"
                Case "Spanish"
                    Return "http://es.vendor.example/grabador-de-audio"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/gravador-de-audio"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/streaming-audio-recorder"
                Case "Japanese"
                    Return "http://jp.vendor.example/streaming-audio-recorder"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/streaming-audio-recorder"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/streaming-audio-recorder"
                Case Else
                    Return "http://www.vendor.example/streaming-audio-recorder.html"
            End Select
        End Function
        ''' <summary>
        ''' Delegates to StreamingAudioRecorder, so both products share one store page per language.
        ''' </summary>
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            ' lang is passed through unchanged, so aliases such as "Deutsch" are resolved by the
            ' lists in StreamingAudioRecorder.UrlPurchase rather than here.
            Return StreamingAudioRecorder.UrlPurchase(lang)
        End Function
    End Class
#End Region
#Region "Screen Recorder Pro"
    ''' <summary>
    ''' FreeScreenRecorder.UrlPurchase also returns this class's UrlPurchase result, so a change to
    ''' this store list changes that product's buy link as well.
    ''' </summary>
    Public Class ScreenRecorderPro
        ''' <summary>
        ''' Each listed key returns its own literal, and the list covers every alias that
        ''' getSupportUrl accepts. Only keys outside that set, Nothing or an empty string fall back
        ''' to the English name.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Select Case lang
                Case "German", "Deutsch"
                    Return "Zenvitor Bildschirmrekorder Pro"
                Case "French"
                    Return "Zenvitor Enregistreur d'écran Pro"
                Case "Italian"
                    Return "Zenvitor Registratore dello schermo Pro"
                Case "PortugueseBrazil", "Portugese"
                    Return "Gravador de Tela Pro da Zenvitor"
                Case "Spanish"
                    Return "Grabador de Pantalla Pro de Zenvitor"
                Case "Dutch", "Nederlands"
                    Return "Zenvitor Pro Schermrecorder"
                Case "Japanese"
                    Return "PC画面録画ソフト"
                Case "ChineseSimplified"
                    Return "Zenvitor录屏王"
                Case "ChineseTraditional"
                    Return "Zenvitor螢幕錄影王"
                Case Else
                    Return "Zenvitor Screen Recorder Pro"
            End Select
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/screen-recording-suite.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/bildschirm-aufnehmen.html"
                Case "Italian"
                    Return "http://it.vendor.example/cattura-schermo"
                Case "Spanish"
                    Return "http://es.vendor.example/grabador-de-pantalla"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/gravador-de-tela"
                Case "Japanese"
                    Return "http://jp.vendor.example/screen-recorder.html"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/screen-recorder"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/screen-recorder"
                Case Else
                    Return "http://www.vendor.example/screen-recorder.html"
            End Select
        End Function
        ''' <summary>
        ''' Every key that getSupportUrl accepts has a branch here, so only unknown keys, Nothing or
        ''' an empty string reach the www store page.
        ''' </summary>
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/store/order-screen-recorder.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/store/order-screen-recorder.html"
                Case "Italian"
                    Return "http://it.vendor.example/store/order-screen-recorder.html"
                Case "Spanish"
                    Return "http://es.vendor.example/store/order-screen-recorder.html"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/store/order-screen-recorder.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/store/order-screen-recorder.html"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/store/order-screen-recorder.html"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/store/order-screen-recorder.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/store/order-screen-recorder.html"
                Case Else
                    Return "http://www.vendor.example/store/order-screen-recorder.html"
            End Select
        End Function
        ''' <summary>
        ''' Independent of Name. There is no Dutch or Japanese case here, so those languages get the
        ''' English "Try Screen Recorder Pro" even though Name translates them.
        ''' </summary>
        Public Shared Function AdsName(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    ' Example: "French" returns this ad text, while Name("French") returns a
                    ' different string, because ad text and product name are looked up from
                    ' separate lists.
                    Return "Enregistreur d'écran de Pro"
                Case "German", "Deutsch"
                    Return "Teste Bildschirmaufnahme Pro"
                Case "Italian"
                    Return "Cattura Schermo Pro"
                Case "Spanish"
                    Return "Grabador de Pantalla Pro"
                Case "PortugueseBrazil", "Portugese"
                    Return "Gravador de Tela Pro"
                Case "ChineseSimplified"
                    Return "屏幕录像高级版"
                Case "ChineseTraditional"
                    Return "螢幕錄像高級版"
                Case Else
                    Return "Try Screen Recorder Pro"
            End Select
        End Function
        ''' <summary>
        ''' One fixed English sentence for every language. ScreenRecordingSuite and
        ''' FreeScreenRecorder return the identical text from their own copies.
        ''' </summary>
        Public Shared Function ShareText(ByVal lang As String) As String
            Return "Smart Screen Recorder - Record computer screen, desktop activities and webcam with audio."
        End Function
        ''' <summary>
        ''' Only French and Japanese have a forum of their own; all other languages share the
        ''' English one. The same three addresses appear in ScreenRecordingSuite and
        ''' FreeScreenRecorder.
        ''' </summary>
        Public Shared Function UrlForum(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/forum/capture-decran-pc-f5.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/forum/screen-video-capture-f4.html"
                Case Else
                    Return "http://www.vendor.example/forum/screen-video-capture-f6.html"
            End Select
        End Function
    End Class
#End Region
#Region "Screen Recording Suite"
    ''' <summary>
    ''' Name, UrlHome and UrlSupport ignore lang and point at site-d.
    ''' </summary>
    Public Class ScreenRecordingSuite
        ''' <summary>
        ''' This fixed English name is paired with a UrlPurchase that localizes nine languages, so
        ''' the name and the store link can come back in different languages.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Return "Screen Recording Suite"
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            Return "http://www.site-d.example"
        End Function
        ''' <summary>
        ''' The listed European languages and Japanese get the suite's own order page. The two
        ''' Chinese keys get the screen-recorder order page. Anything else leaves the vendor host
        ''' for the site-d purchase page.
        ''' </summary>
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    ' The European and Japanese branches share the path
                    ' order-screen-recording-suite.html and vary only by host.
                    Return "http://fr.vendor.example/store/order-screen-recording-suite.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/store/order-screen-recording-suite.html"
                Case "Italian"
                    Return "http://it.vendor.example/store/order-screen-recording-suite.html"
                Case "Spanish"
                    Return "http://es.vendor.example/store/order-screen-recording-suite.html"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/store/order-screen-recording-suite.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/store/order-screen-recording-suite.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/store/order-screen-recording-suite.html"
                Case "ChineseSimplified"
                    ' The Chinese keys return the same strings that ScreenRecorderPro.UrlPurchase
                    ' returns for them, but as separate literals, so a change there is not picked
                    ' up here.
                    Return "http://hk.vendor.example/store/order-screen-recorder.html"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/store/order-screen-recorder.html"
                Case Else
                    Return "http://www.site-d.example/purchase"
            End Select
        End Function
        Public Shared Function UrlSupport(ByVal lang As String) As String
            ' Unlike VideoDownloadCapture.UrlSupport and StreamingVideoRecorder.UrlSupport, this
            ' has no regional branches, so every lang gets the site-d support path.
            Return "http://www.site-d.example/support"
        End Function
        Public Shared Function ShareText(ByVal lang As String) As String
            Return "Smart Screen Recorder - Record computer screen, desktop activities and webcam with audio."
        End Function
        Public Shared Function UrlForum(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/forum/capture-decran-pc-f5.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/forum/screen-video-capture-f4.html"
                Case Else
                    Return "http://www.vendor.example/forum/screen-video-capture-f6.html"
            End Select
        End Function
    End Class
#End Region
#Region "Zenvitor 免费录屏王"
    ''' <summary>
    ''' Name and UrlHome are this class's own lists, while UrlPurchase borrows ScreenRecorderPro's,
    ''' so only the first two need editing here when this product's pages change.
    ''' </summary>
    Public Class FreeScreenRecorder
        Public Shared Function Name(ByVal lang As String) As String
            Select Case lang
                Case "German", "Deutsch"
                    Return "Zenvitor kostenloser Bildschirmrekorder"
                Case "French"
                    Return "Zenvitor Enregistreur d'écran gratuit"
                Case "Italian"
                    Return "Zenvitor Registratore gratuito dello schermo"
                Case "PortugueseBrazil", "Portugese"
                    Return "Gravador de Tela Grátis da Zenvitor"
                Case "Spanish"
                    Return "Grabador de Pantalla Gratis de Zenvitor"
                Case "Japanese"
                    Return "Zenvitorフリースクリーン録画ソフト"
                Case "ChineseSimplified"
                    Return "Zenvitor免费录屏精灵"
                Case "ChineseTraditional"
                    Return "Zenvitor螢幕錄影免費版"
                Case "Dutch", "Nederlands"
                    Return "Zenvitor Gratis Schermrecorder"
                Case Else
                    Return "Zenvitor Free Screen Recorder"
            End Select
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/zenvitor-enregistreur-decran-gratuit"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/kostenloser-online-bildschirm-recorder"
                Case "Italian"
                    Return "http://it.vendor.example/registratore-gratuito-online-dello-schermo"
                Case "Spanish"
                    Return "http://es.vendor.example/grabador-de-pantalla-gratis"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/gravador-de-tela-gratis"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/online-screen-recorder"
                Case "Japanese"
                    Return "http://jp.vendor.example/free-online-screen-recorder"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/free-online-screen-recorder"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/free-online-screen-recorder"
                Case Else
                    Return "http://www.vendor.example/free-online-screen-recorder"
            End Select
        End Function
        ''' <summary>
        ''' Delegates to ScreenRecorderPro.UrlPurchase, so this product's buy link is the Pro order
        ''' page for every language.
        ''' </summary>
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            Return ScreenRecorderPro.UrlPurchase(lang)
        End Function
        Public Shared Function ShareText(ByVal lang As String) As String
            Return "Smart Screen Recorder - Record computer screen, desktop activities and webcam with audio."
        End Function
        Public Shared Function UrlForum(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/forum/capture-decran-pc-f5.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/forum/screen-video-capture-f4.html"
                Case Else
                    Return "http://www.vendor.example/forum/screen-video-capture-f6.html"
            End Select
        End Function
    End Class

#End Region

#Region "免费音频录音软件"
    ''' <summary>
    ''' The names and home pages are this class's own, while UrlPurchase and ShareText follow the
    ''' same pattern as StreamingAudioRecorder.
    ''' </summary>
    Public Class FreeAudioRecorder
        ''' <summary>
        ''' Each listed key has its own translation, and ShareText below appends whatever this
        ''' returns.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Select Case lang
                Case "German", "Deutsch"
                    Return "Zenvitor Gratis - Audiorekorder"
                Case "French"
                    Return "Zenvitor Enregistreur audio gratuit"
                Case "Italian"
                    Return "Zenvitor Registratore Audio Gratuito"
                Case "PortugueseBrazil", "Portugese"
                    Return "Gravador de Áudio Grátis"
                Case "Spanish"
                    Return "Grabadora de Audio Gratis"
                Case "Japanese"
                    Return "Zenvitor フリー音声録音ソフト"
                Case "ChineseSimplified"
                    Return "Zenvitor免费录音机"
                Case "ChineseTraditional"
                    Return "Zenvitor免費錄音機"
                Case "Dutch", "Nederlands"
                    Return "Zenvitor Gratis Audiorecorder"
                Case Else
                    Return "Zenvitor Free Audio Recorder"
            End Select
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/enregistreur-audio-en-ligne"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/online-audio-recorder"
                Case "Italian"
                    Return "http://it.vendor.example/registratore-audio-gratuito-online"
                Case "Spanish"
                    Return "http://es.vendor.example/grabador-de-audio-gratis"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/gravador-de-audio-online-gratis"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/gratis-online-audio-recorder"
                Case "Japanese"
                    Return "http://jp.vendor.example/free-audio-recorder-online"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/free-audio-recorder-online"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/free-audio-recorder-online"
                Case Else
                    Return "http://www.vendor.example/free-audio-recorder-online"
            End Select
        End Function
        ''' <summary>
        ''' Same addresses as StreamingAudioRecorder.UrlPurchase, but kept as an independent list.
        ''' An edit to one does not reach the other.
        ''' </summary>
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/store/order-streaming-audio-recorder.html"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/store/order-streaming-audio-recorder.html"
                Case "Italian"
                    Return "http://it.vendor.example/store/order-streaming-audio-recorder.html"
                Case "Spanish"
                    Return "http://es.vendor.example/store/order-streaming-audio-recorder.html"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/store/order-streaming-audio-recorder.html"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/store/order-streaming-audio-recorder.html"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/store/order-streaming-audio-recorder.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/store/order-streaming-audio-recorder.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/store/order-streaming-audio-recorder.html"
                Case Else
                    Return "http://www.vendor.example/store/order-streaming-audio-recorder.html"
            End Select
        End Function
        ''' <summary>
        ''' The prefix is English for every language, with the localized product name appended.
        ''' </summary>
        Public Shared Function ShareText(ByVal lang As String) As String
            ' Example: "Dutch" gives "Listen and record radio with " followed by the Dutch name
            ' from Name, since the prefix itself is not translated.
            Return "Listen and record radio with " & Name(lang)
        End Function
    End Class
#End Region

#Region "免费YouTube下载器"
    ''' <summary>
    ''' Name, UrlHome and UrlPurchase match one key set, so a given lang is localized by all three
    ''' or by none. ShareText ignores lang.
    ''' </summary>
    Public Class FreeYouTubeDownloader
        ''' <summary>
        ''' This class matches German only as "German", not "Deutsch", and its Portuguese alias is
        ''' spelled "Portuguese", not "Portugese" as elsewhere. Callers passing "Deutsch" or
        ''' "Portugese" therefore get the English values from every member of this class.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "Zenvitor Téléchargeur YouTube Gratuit"
                Case "German"
                    Return "Zenvitor YouTube Downloader Kostenlos"
                Case "Italian"
                    Return "ZenviTor Scarica YouTube Gratis"
                Case "Spanish"
                    Return "Downloader para YouTube Gratis"
                Case "PortugueseBrazil", "Portuguese"
                    Return "Downloader para YouTube Grátis"
                Case "Dutch", "Nederlands"
                    Return "Zenvitor Gratis YouTube Downloader"
                Case "Japanese"
                    Return "Zenvitor Youtube無料ダウンローダ"
                Case "ChineseSimplified"
                    Return "Zenvitor免费YouTube下载精灵"
                Case "ChineseTraditional"
                    Return "Zenvitor免費YouTube下載軟體"
                Case Else
                    Return "Zenvitor Free YouTube Downloader"
            End Select
        End Function
        ''' <summary>
        ''' The French, Spanish, Portuguese, Japanese and Chinese addresses here are the same ones
        ''' that OnlineVideoDownloader.UrlHome returns for those languages. The German, Italian,
        ''' Dutch and default pages differ between the two classes.
        ''' </summary>
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/telechargeur-video-gratuit"
                Case "German"
                    Return "http://de.vendor.example/youtube-downloader-kostenlos"
                Case "Italian"
                    Return "http://it.vendor.example/downloader-youtube-online-gratuito"
                Case "Spanish"
                    Return "http://es.vendor.example/descargador-de-videos-gratis"
                Case "PortugueseBrazil", "Portuguese"
                    Return "http://br.vendor.example/programa-online-para-baixar-videos"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/gratis-youtube-downloader"
                Case "Japanese"
                    Return "http://jp.vendor.example/online-video-downloader"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/online-video-downloader"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/online-video-downloader"
                Case Else
                    Return "http://www.vendor.example/free-youtube-downloader"
            End Select
        End Function
        ''' <summary>
        ''' Same addresses and aliases as YouTubeDownloaderSuite.UrlPurchase, held as a separate
        ''' copy.
        ''' </summary>
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/store/order-youtube-downloader.html"
                Case "German"
                    Return "http://de.vendor.example/store/order-youtube-downloader.html"
                Case "Italian"
                    Return "http://it.vendor.example/store/order-youtube-downloader.html"
                Case "Spanish"
                    Return "http://es.vendor.example/store/order-youtube-downloader.html"
                Case "PortugueseBrazil", "Portuguese"
                    Return "http://br.vendor.example/store/order-youtube-downloader.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/store/order-youtube-downloader.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/store/order-youtube-downloader.html"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/store/order-youtube-downloader.html"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/store/order-youtube-downloader.html"
                Case Else
                    Return "http://www.vendor.example/store/order-youtube-downloader.html"
            End Select
        End Function
        ''' <summary>
        ''' One fixed English sentence for every language, the same as
        ''' YouTubeDownloaderSuite.ShareText.
        ''' </summary>
        Public Shared Function ShareText(ByVal lang As String) As String
            Return "Best YouTube downloader - watch, download, and convert YouTube videos."
        End Function
    End Class

#End Region
#Region "YouTube Downloader Suite"
    ''' <summary>
    ''' Name and ShareText ignore lang, UrlHome localizes five languages and UrlPurchase localizes
    ''' nine. The home and store links can therefore come back in different languages for the same
    ''' lang.
    ''' </summary>
    Public Class YouTubeDownloaderSuite
        Public Shared Function Name(ByVal lang As String) As String
            Return "YouTube Downloader Suite"
        End Function
        ''' <summary>
        ''' There are no French, Japanese or Chinese cases, so those languages get the www page. So
        ''' do "Deutsch" and "Portugese", because the aliases here are "German" and "Portuguese"
        ''' only.
        ''' </summary>
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "German"
                    ' Only these five languages have their own page. The Italian, Portuguese and
                    ' Dutch hosts share the slug youtube-downloader, while German uses
                    ' youtube-downloader-suite and Spanish a translated slug.
                    Return "http://de.vendor.example/youtube-downloader-suite"
                Case "Italian"
                    Return "http://it.vendor.example/youtube-downloader"
                Case "Spanish"
                    Return "http://es.vendor.example/descargador-de-youtube"
                Case "PortugueseBrazil", "Portuguese"
                    Return "http://br.vendor.example/youtube-downloader"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/youtube-downloader"
                Case Else
                    ' Example: "French" gives this www page, while UrlPurchase("French") below
                    ' gives the fr store page.
                    Return "http://www.vendor.example/youtube-downloader-suite.html"
            End Select
        End Function
        Public Shared Function UrlPurchase(ByVal lang As String) As String
            ' This uses the same "German" and "Portuguese" keys as UrlHome, so "Deutsch" and
            ' "Portugese" reach the www store page here too.
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/store/order-youtube-downloader.html"
                Case "German"
                    Return "http://de.vendor.example/store/order-youtube-downloader.html"
                Case "Italian"
                    Return "http://it.vendor.example/store/order-youtube-downloader.html"
                Case "Spanish"
                    Return "http://es.vendor.example/store/order-youtube-downloader.html"
                Case "PortugueseBrazil", "Portuguese"
                    Return "http://br.vendor.example/store/order-youtube-downloader.html"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/store/order-youtube-downloader.html"
                Case "Japanese"
                    Return "http://jp.vendor.example/store/order-youtube-downloader.html"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/store/order-youtube-downloader.html"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/store/order-youtube-downloader.html"
                Case Else
                    Return "http://www.vendor.example/store/order-youtube-downloader.html"
            End Select
        End Function
        Public Shared Function ShareText(ByVal lang As String) As String
            Return "Best YouTube downloader - watch, download, and convert YouTube videos."
        End Function
    End Class
#End Region


#Region "在线视频转换器"
    ''' <summary>
    ''' This class has only Name and UrlHome.
    ''' </summary>
    Public Class OnlineVideoConverter
        Public Shared Function Name(ByVal lang As String) As String
            Select Case lang
                Case "German", "Deutsch"
                    Return "Video Konverter"
                Case "French"
                    Return "Convertisseur Vidéo"
                Case "Italian"
                    Return "Convertitore Video"
                Case "PortugueseBrazil", "Portugese"
                    Return "Conversor de Vídeo"
                Case "Spanish"
                    Return "Convertidor de Video"
                Case "Japanese"
                    Return "ビデオ転換ツール"
                Case "ChineseSimplified"
                    Return "视频转换器"
                Case "ChineseTraditional"
                    Return "影片轉檔器"
                Case "Dutch", "Nederlands"
                    Return "Video-converter"
                ' "Polish" is matched only in this method. UrlHome has no Polish case, so Polish
                ' gets the English home page.
                Case "Polish"
                    Return "Konwerter Video"
                Case Else
                    Return "Video Converter"
            End Select
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/convertisseur-video-en-ligne"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/online-video-konverter-kostenlos"
                Case "Italian"
                    Return "http://it.vendor.example/convertitore-video-gratuito"
                Case "Spanish"
                    Return "http://es.vendor.example/convertidor-de-video-gratis"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/conversor-de-video-gratis"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/gratis-online-video-audio-converter"
                Case "Japanese"
                    Return "http://jp.vendor.example/free-online-video-converter"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/free-online-video-converter"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/free-online-video-converter"
                Case Else
                    Return "http://www.vendor.example/free-online-video-converter"
            End Select
        End Function
    End Class
#End Region
#Region "在线视频下载器"
    ''' <summary>
    ''' This class has only Name and UrlHome.
    ''' </summary>
    Public Class OnlineVideoDownloader
        ''' <summary>
        ''' Every key in the shared set has a translation. There is no Polish case, so Polish gets
        ''' the English name here, unlike OnlineVideoConverter.Name.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Select Case lang
                Case "German", "Deutsch"
                    Return "Video Downloader kostenlos"
                Case "French"
                    Return "Téléchargeur Vidéo Gratuit"
                Case "Italian"
                    Return "Video Downloader Gratuito"
                Case "PortugueseBrazil", "Portugese"
                    Return "Baixe vídeos de graça"
                Case "Spanish"
                    Return "Descargar  vídeos  Gratis"
                Case "Japanese"
                    Return "フリービデオダウンロードツール"
                Case "ChineseSimplified"
                    Return "免费视频下载工具"
                Case "ChineseTraditional"
                    Return "免費線上影片下載器"
                Case "Dutch", "Nederlands"
                    Return "Gratis Video downloader"
                Case Else
                    Return "Free Video Downloader"
            End Select
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            ' Example: "Portugese" gives the br page here, but
            ' FreeYouTubeDownloader.UrlHome("Portugese") gives that class's www page, because it
            ' lists "Portuguese" instead. For "PortugueseBrazil" both return the same br address.
            Select Case lang
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/online-video-downloader-kostenlos"
                Case "French"
                    Return "http://fr.vendor.example/telechargeur-video-gratuit"
                Case "Italian"
                    Return "http://it.vendor.example/video-downloader-online"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/programa-online-para-baixar-videos"
                Case "Spanish"
                    Return "http://es.vendor.example/descargador-de-videos-gratis"
                Case "Japanese"
                    Return "http://jp.vendor.example/online-video-downloader"
                Case "ChineseSimplified"
                    Return "http://hk.vendor.example/online-video-downloader"
                Case "ChineseTraditional"
                    Return "http://tw.vendor.example/online-video-downloader"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/gratis-video-downloader"
                Case Else
                    Return "http://www.vendor.example/online-video-downloader"
            End Select
        End Function
    End Class
#End Region
#Region "VideoEditor"
    Public Class VideoEditor
        ''' <summary>
        ''' Every key in the shared set has a translation. Keys outside it, Nothing or an empty
        ''' string get "Video Editor Pro", the same string the Italian case returns.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "L'éditeur vidéo Pro"
                Case "German", "Deutsch"
                    Return "Videobearbeitung Pro"
                Case "Italian"
                    Return "Video Editor Pro"
                Case "Spanish"
                    Return "Editor de Video Pro"
                Case "PortugueseBrazil", "Portugese"
                    Return "Editor de Vídeo Pro"
                Case "ChineseSimplified"
                    Return "视频编辑器高级版本"
                Case "ChineseTraditional"
                    Return "視頻編輯器高級版本"
                Case "Japanese"
                    Return "Zenvitor動画編集ソフト"
                Case "Dutch", "Nederlands"
                    Return "Zenvitor Video Editor"
                Case Else
                    Return "Video Editor Pro"
            End Select
        End Function
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/editer-Video"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/video-bearbeiten"
                Case "Italian"
                    Return "http://it.vendor.example/modifica-video"
                Case "Spanish"
                    Return "http://es.vendor.example/editar-video"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/editar-video"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/video-editor"
                ' Both Chinese keys deliberately share the default English page here, unlike Name,
                ' which translates them.
                Case "ChineseSimplified", "ChineseTraditional"
                    Return "http://www.vendor.example/edit-video"
                Case "Japanese"
                    Return "http://jp.vendor.example/video-editor"
                Case Else
                    Return "http://www.vendor.example/edit-video"
            End Select
        End Function
    End Class
#End Region
#Region "DVDCreator"
    Public Class DVDCreator
        ''' <summary>
        ''' Keys outside the shared set, Nothing or an empty string get "Burn Video to DVD". Every
        ''' listed key, Chinese included, has its own translation.
        ''' </summary>
        Public Shared Function Name(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "Graver des vidéos sur DVD"
                Case "German", "Deutsch"
                    Return "Brenne Videos auf DVD"
                Case "Italian"
                    Return "Masterizzare video su DVD"
                Case "Spanish"
                    Return "Grabar videos en DVD"
                Case "PortugueseBrazil", "Portugese"
                    Return "Gravar vídeos em DVD"
                Case "ChineseSimplified"
                    Return "刻录视频到DVD"
                Case "ChineseTraditional"
                    Return "刻錄視頻到DVD"
                Case "Dutch", "Nederlands"
                    Return "Zenvitor DVD-brander"
                Case "Japanese"
                    Return "Zenvitor DVDメーカー"
                Case Else
                    Return "Burn Video to DVD"
            End Select
        End Function
        ''' <summary>
        ''' There is no Chinese case, so both Chinese keys get the English page even though Name
        ''' translates them.
        ''' </summary>
        Public Shared Function UrlHome(ByVal lang As String) As String
            Select Case lang
                Case "French"
                    Return "http://fr.vendor.example/createur-de-dvd"
                Case "German", "Deutsch"
                    Return "http://de.vendor.example/dvd-creator"
                Case "Italian"
                    Return "http://it.vendor.example/creatore-dvd"
                Case "Spanish"
                    Return "http://es.vendor.example/creador-de-dvd"
                Case "PortugueseBrazil", "Portugese"
                    Return "http://br.vendor.example/criador-de-dvd"
                Case "Dutch", "Nederlands"
                    Return "http://nl.vendor.example/dvd-brander"
                Case "Japanese"
                    Return "http://jp.vendor.example/dvd-creator"
                Case Else
                    Return "http://www.vendor.example/dvd-creator"
            End Select
        End Function
    End Class
#End Region

End Class
