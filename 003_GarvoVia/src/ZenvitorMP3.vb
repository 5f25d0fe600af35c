' Searches several music sites for a keyword and returns matching tracks as Mp3Info records, each
' tagged with the source that produced it. Search normalises the keyword, then tries mp3skull,
' YouTube and goear in that order. It moves to the next source only when the previous one returned
' Nothing, so results are never merged across sources. Each source fetches pages with
' EasyHttp.Send (or calls VideoSearch), picks fields out with regular expressions and grows its
' result array by one element per accepted entry. Goear results carry only a page link, and
' GetMp3Info.getFileUrl is the separate step that turns such a link into a file path.
Imports System
Imports System.IO
Imports System.CodeDom.Compiler
Imports Microsoft
Imports Microsoft.CSharp
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Collections.Generic
Imports Newtonsoft.Json
Imports System.Web.HttpUtility
Public Class ZenvitorMP3


    ''' <summary>
    ''' Stored on every Mp3Info so callers can tell which source, and so which kind of link, a
    ''' result carries.
    ''' </summary>
    Public Enum SearchFrom
        goear = 0
        mp3skull = 1
        youtube = 2
    End Enum
    ''' <summary>
    ''' Every string defaults to an empty string rather than Nothing, so fields a source never fills
    ''' can be compared with "" without a null check. Goear and YouTube results set linkUrl, while
    ''' mp3skull results set fileUrl.
    ''' </summary>
    Public Class Mp3Info
        Property Duration As String = ""
        Property Title As String = ""
        Property linkUrl As String = ""
        Property fileUrl As String = ""
        Property Desc As String = ""
        Property Size As String = ""
        Property Bitrate As String = ""
        Property SearchFrom As SearchFrom = SearchFrom.goear
        Property HDQuality As Boolean = False
    End Class

    Public Class GetMp3Info


        ''' <summary>
        ''' Resolves a goear link to a file path. The word characters after v= become the id for the
        ''' tracker request, and the quoted http value after path= in its reply is returned. An
        ''' empty reply gives an empty string, a reply without a path comes back whole, and any
        ''' exception becomes text starting with "Error:", so callers must inspect the returned text
        ''' rather than catch.
        ''' </summary>
        Public Function getFileUrl(url As String) As String
            Try
                If Not url.StartsWith("http://") Then
                    url = "http://" & url
                End If
                ' For a link ending in ?v=ab12, the pattern yields "v=ab12", which the next line
                ' reduces to "ab12".
                Dim linkId As String = Tools.regGet(url, "v=\w+")
                linkId = linkId.Replace("v=", "").Trim()
                url = "http://www.goear.com/tracker758.php?f=" & linkId
                Dim delink As String = ""
                Dim tmpContents As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                If Not tmpContents = "" Then
                    ' The inner pattern captures path="http..." lazily up to its closing quote;
                    ' the outer one keeps the quoted part, and the quotes are then stripped.
                    delink = Tools.regGet(Tools.regGet(tmpContents, "path=" & Chr(34) & "http.*?" & Chr(34) & ""), Chr(34) & ".*" & Chr(34)).Replace(Chr(34), "").Trim()
                    If Not delink = "" Then
                        Return delink
                    End If
                End If
                Return tmpContents
            Catch ex As Exception
                Return "Error:" & ex.Message
            End Try
        End Function


    End Class
    Public Class SearchMp3

        ''' <summary>
        ''' Walks result pages 1 to lastId, collecting entries from each page. After each page, the
        ''' page's pagination block decides whether another page is fetched.
        ''' </summary>
        Private Function searchFromGoear(key As String) As Mp3Info()
            Dim lastId As Integer = 5
            Dim resultArr As Mp3Info() = Nothing
            Dim stopPaging As Boolean = False
            Dim k As Integer = 0
            ' Matches each result item, either a bare <li> or <li class="even">, up to its closing
            ' tag.
            Dim reg_Mp3List As String = "(<li\s+>|<li\s+class=" & Chr(34) & "even" & Chr(34) & ">)[\s\S]+?</li>"
            For i As Integer = 1 To lastId Step 1
                If stopPaging Then
                    Exit For
                End If
                Dim url As String = "http://www.goear.com/search/" & key & "/" & i.ToString()
                Dim tmpContents As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
                Dim tmpList As ArrayList = Tools.regGetAll(tmpContents, reg_Mp3List)
                If tmpList.Count > 0 Then
                    stopPaging = False
                    For Each s As String In tmpList
                        Dim duration As String = Tools.regGet(s, "\d+:[\d\:]+")
                        Dim title As String = Tools.regGet(Tools.regGet(s, "title=" & Chr(34) & ".*?" & Chr(34)), Chr(34) & ".*?" & Chr(34)).Replace(Chr(34), "").Replace("Escuchar", "").Trim()
                        title = Tools.RemoveInvalidChars(title)
                        Dim linkurl As String = Tools.regGet(s, "'http.*?'").Replace("'", "").Trim()
                        ' Entries missing a duration, title or link are skipped and take no index.
                        If Not duration = "" And Not title = "" And Not linkurl = "" Then
                            ' The array grows by one slot per accepted entry, so it stays Nothing
                            ' when nothing matched, which is what lets Search fall through to the
                            ' next source.
                            ReDim Preserve resultArr(k)
                            resultArr(k) = New Mp3Info
                            With resultArr(k)
                                .Title = title
                                .Duration = duration
                                .linkUrl = linkurl
                                .SearchFrom = ZenvitorMP3.SearchFrom.goear
                            End With
                            k = k + 1
                        End If
                    Next

                    ' Page numbers are integer keys, and the last key in this sorted list is
                    ' compared with the current page to decide whether to stop.
                    Dim pageDic As New SortedList
                    Dim regpage As String = Tools.regGet(tmpContents, "<ol id=" & Chr(34) & "pagination" & Chr(34) & ">[\s\S]+?</ol>")
                    If Not regpage = "" Then
                        Dim pageList As ArrayList = Tools.regGetAll(regpage, ">\d+<")
                        For Each m As String In pageList
                            Dim numstr As String = Tools.regGet(m, "\d+")
                            If IsNumeric(numstr) Then
                                If Not pageDic.ContainsKey(CInt(numstr)) Then
                                    pageDic.Add(CInt(numstr), numstr)
                                End If
                            End If
                        Next
                        If pageDic.Count > 0 Then
                            ' The SortedList orders by integer key, so the last index holds the
                            ' highest page number shown. If pagination lists 1, 2, 3 and this is
                            ' page 3, paging stops; a longer list still ends at page lastId.
                            Dim num As Integer = CInt(pageDic.GetByIndex(pageDic.Keys.Count - 1))
                            If i = num Then
                                stopPaging = True
                            End If
                        Else
                            stopPaging = True
                        End If
                    Else
                        ' A page without a pagination block, or one without any result items, ends
                        ' paging after it.
                        stopPaging = True
                    End If
                Else
                    stopPaging = True
                End If
            Next
            Return resultArr
        End Function

        ''' <summary>
        ''' Fetches one mp3skull result page by POST and keeps entries that have both a download
        ''' link and a non-empty cleaned title.
        ''' </summary>
        Private Function searchFromMp3skull(key As String) As Mp3Info()
            Dim resultArr As Mp3Info() = Nothing
            Dim k As Integer = 0
            key = key.ToLower()
            ' The key's word characters are joined with underscores: "Daft+Punk+-+One" becomes
            ' "daft_punk_one", the hyphen being dropped because \w excludes it.
            Dim keylist As ArrayList = Tools.regGetAll(key, "\w+")
            If keylist.Count > 0 Then
                key = ""
                For Each ss As String In keylist
                    key = key & ss & "_"
                Next
            End If
            key = key.Trim("_"c)
            Dim url As String = "http://mp3skull.com/mp3/" & key & ".html"
            Dim tmpContents As String = EasyHttp.Send(url, "ord=br", EasyHttp.HTTPMethod.POST, "", Nothing, "")
            Dim tmpList As ArrayList = Tools.regGetAll(tmpContents, "<div id=" & Chr(34) & "song_html" & Chr(34) & "[\s\S]+?<div id=" & Chr(34) & "player\d+" & Chr(34) & "")
            If tmpList.Count > 0 Then
                For Each s As String In tmpList
                    Dim reg_Desc As String = Tools.regGet(s, "<div\s+class=" & Chr(34) & "left" & Chr(34) & ">[\s\S]+?</div>")
                    Dim duration As String = Tools.regGet(s, "\d+:[\d\:]+")
                    Dim bitrate As String = Tools.regGet(s, "\d+\s+kbps")
                    Dim size As String = Tools.regGet(reg_Desc, "[\d\.]+\s+mb")
                    Dim title As String = Tools.RemoveHtmlTags(Tools.regGet(s, "<b>.*</b>"))
                    Dim linkurl As String = Tools.regGet(Tools.regGet(s, "<a\s+href=" & Chr(34) & "http.*?" & Chr(34) & ".*Download"), Chr(34) & "http.*?" & Chr(34) & "").Trim()
                    title = Tools.HtmlDecode(title)
                    title = Tools.regReplace(title, "\(.*?\)|\[.*?\]|www\.\w+\.\w{2,4}|\s{2,10}|mp3|\.{3,10}", "")
                    title = Tools.regReplace(title, "\-\s\-", "-")
                    title = Tools.regReplace(title, "\s+", " ")
                    ' HTML entities are decoded before the patterns run, and URL escapes only
                    ' after them.
                    title = Tools.UrlDecode(title)
                    title = Tools.RemoveInvalidChars(title)
                    If title.Length > 256 Then
                        title = title.Substring(0, 255)
                    End If
                    If Not linkurl = "" And Not title = "" Then
                        ReDim Preserve resultArr(k)
                        resultArr(k) = New Mp3Info
                        With resultArr(k)
                            .Title = title
                            ' Requires digits, a colon, digits and at least one further digit or
                            ' colon, so "3:45" qualifies; the match is converted to seconds and
                            ' re-formatted by the Tools helpers.
                            Dim tmpDur As String = Tools.regGet(duration, "\d+\:\d+[\:\d]+")
                            If Not tmpDur = "" Then
                                .Duration = Tools.FormatTimeFromSecondsToHHMMSS(Tools.FormatTimeFromString(tmpDur), True)
                            End If
                            .fileUrl = linkurl.Replace(Chr(34), "")
                            .Size = size
                            .Bitrate = bitrate
                            .SearchFrom = ZenvitorMP3.SearchFrom.mp3skull

                            ' "320 kbps" marks the entry as HD, while "256 kbps" or a missing
                            ' bitrate leaves it False.
                            If Not bitrate = "" Then
                                Dim bitratenum As String = Tools.regGet(bitrate, "\d+")
                                If IsNumeric(bitratenum) Then
                                    If CDbl(bitratenum) >= 320 Then
                                        .HDQuality = True
                                    End If
                                End If
                            End If
                        End With
                        k = k + 1
                    End If
                Next
            End If
            Return resultArr
        End Function
        ''' <summary>
        ''' Every VideoSearch entry is kept without filtering; a null result or a null entry list
        ''' yields Nothing.
        ''' </summary>
        Private Function searchFromYouTube(key As String) As Mp3Info()
            Dim resultArr As Mp3Info() = Nothing
            Dim k As Integer = 0
            Dim VS As New VideoSearch
            ' Only the first result page in the "Music" category is requested. GetSearchResult
            ' encodes the key itself, so the "+" that join its words go back to spaces.
            Dim info As SearchInfo = VS.GetSearchResult(SearchInfo.SearchFrom.YouTube, key.Replace("+"c, " "c), 1, "Music")
            If Not info Is Nothing AndAlso Not info.Entrys Is Nothing Then
                For Each vi As SearchInfo.VideoEntry In info.Entrys
                    ReDim Preserve resultArr(k)
                    resultArr(k) = New Mp3Info
                    With resultArr(k)
                        .SearchFrom = ZenvitorMP3.SearchFrom.youtube
                        .Title = Tools.UrlDecode(vi.Title)
                        .Duration = vi.Duration
                        .linkUrl = vi.Link
                    End With
                    k = k + 1
                Next
            End If
            Return resultArr
        End Function
        ''' <summary>
        ''' Whitespace and every character other than word characters or hyphens become "+", so
        ''' "Daft Punk - One" turns into "Daft+Punk+-+One". The first non-Nothing result from
        ''' mp3skull, YouTube or goear is returned.
        ''' </summary>
        Public Function Search(key As String) As Mp3Info()
            key = System.Text.RegularExpressions.Regex.Replace(key, "[\s]", "+")
            key = System.Text.RegularExpressions.Regex.Replace(key, "[^\-\w]", "+")
            ' Each character is replaced one for one, so the key is empty only when the input was
            ' empty.
            If key = "" Then
                Return Nothing
            End If
            Dim resultarr As Mp3Info()
            resultarr = searchFromMp3skull(key)
            If resultarr Is Nothing Then
                resultarr = searchFromYouTube(key)
            End If
            If resultarr Is Nothing Then
                resultarr = searchFromGoear(key)
            End If
            Return resultarr

        End Function
    End Class


End Class
