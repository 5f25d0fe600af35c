Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web

''' <summary>
''' Text, page and time helpers of the video page parsers; regGet, the URL and Base64 texts hand on
''' to LorviVio.tools.
''' </summary>
Public Module Tools

    ''' <summary>The first match of the pattern (case aside), trimmed; "" when none.</summary>
    Public Function regGet(ByVal content As String, ByVal pattern As String) As String
        Return LorviVio.tools.GetRegExp(If(content, ""), pattern)
    End Function

    Public Function regGetAll(ByVal content As String, ByVal pattern As String) As ArrayList
        Dim list As New ArrayList
        If content Is Nothing Then Return list
        For Each m As Match In Regex.Matches(content, pattern)
            list.Add(m.Value)
        Next
        Return list
    End Function

    Public Function regReplace(ByVal content As String, ByVal pattern As String, ByVal replacement As String) As String
        Return Regex.Replace(content, pattern, replacement)
    End Function

    ''' <summary>The page's title text, decoded and trimmed.</summary>
    Public Function getTitle(ByVal html As String) As String
        Return HtmlDecode(RemoveHtmlTags(regGet(html, "(?is)<title[^>]*>.*?</title>"))).Trim
    End Function

    ''' <summary>The first http(s) address in the text, up to a quote, space or tag.</summary>
    Public Function getUrl(ByVal text As String) As String
        Return regGet(text, "https?://[^\s""'<>]+")
    End Function

    ''' <summary>The content of the meta tag whose property or name is the name given.</summary>
    Public Function getMetaValue(ByVal name As String, ByVal html As String) As String
        For Each tag As String In regGetAll(html, "(?i)<meta\s[^>]*>")
            If Regex.IsMatch(tag, "(?i)\b(property|name)\s*=\s*[""']" & Regex.Escape(name) & "[""']") Then
                Return HtmlDecode(Regex.Match(tag, "(?i)\bcontent\s*=\s*([""'])(.*?)\1").Groups(2).Value).Trim
            End If
        Next
        Return ""
    End Function

    ''' <summary>The picture at the address, or Nothing when it can't be had.</summary>
    Public Function GetImage(ByVal url As String) As Image
        Try
            Using response As Net.HttpWebResponse = EasyHttp.GetWebResponse(url)
                If response Is Nothing Then Return Nothing
                Dim ms As New MemoryStream
                response.GetResponseStream().CopyTo(ms)
                ms.Position = 0
                Return Image.FromStream(ms)
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>Drops the characters a file name can't hold and trims the rest.</summary>
    Public Function RemoveInvalidChars(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return Regex.Replace(text, "[\\/:*?""<>|\x00-\x1f]", "").Trim
    End Function

    Public Function RemoveHtmlTags(ByVal html As String) As String
        If html Is Nothing Then Return ""
        Return Regex.Replace(html, "<[^>]*>", "")
    End Function

    Public Function UrlDecode(ByVal text As String) As String
        Return LorviVio.tools.UrlDecode(text)
    End Function

    Public Function UrlEncode(ByVal text As String) As String
        Return LorviVio.tools.UrlEncode(text)
    End Function

    Public Function HtmlDecode(ByVal text As String) As String
        Return HttpUtility.HtmlDecode(text)
    End Function

    ''' <summary>The text between the first startText and the endText after it; "" when either is missing.</summary>
    Public Function copyBetween(ByVal text As String, ByVal startText As String, ByVal endText As String) As String
        If text Is Nothing Then Return ""
        Dim i As Integer = text.IndexOf(startText)
        If i < 0 Then Return ""
        i += startText.Length
        Dim j As Integer = text.IndexOf(endText, i)
        If j < 0 Then Return ""
        Return text.Substring(i, j - i)
    End Function

    Public Function GetStream(ByVal text As String) As Stream
        Return New MemoryStream(Encoding.UTF8.GetBytes(text))
    End Function

    Public Function GetStreamFromString(ByVal text As String) As Stream
        Return GetStream(text)
    End Function

    ''' <summary>"h:mm:ss", or "m:ss" under an hour unless alwaysHours ("hh:mm:ss").</summary>
    Public Function FormatTimeFromSecondsToHHMMSS(ByVal seconds As Double, ByVal alwaysHours As Boolean) As String
        Dim t As TimeSpan = TimeSpan.FromSeconds(Math.Round(seconds))
        Dim hours As Integer = CInt(Math.Floor(t.TotalHours))
        If alwaysHours Then Return String.Format("{0:00}:{1:00}:{2:00}", hours, t.Minutes, t.Seconds)
        If hours > 0 Then Return String.Format("{0}:{1:00}:{2:00}", hours, t.Minutes, t.Seconds)
        Return String.Format("{0}:{1:00}", t.Minutes, t.Seconds)
    End Function

    ''' <summary>Seconds of a "[h:]m:ss" text.</summary>
    Public Function FormatTimeFromString(ByVal text As String) As Double
        Dim seconds As Double = 0
        For Each part As String In text.Trim.Split(":"c)
            seconds = seconds * 60 + Val(part)
        Next
        Return seconds
    End Function

    Public Function parseQueryString(ByVal uri As Uri) As Hashtable
        Dim table As New Hashtable
        Dim query As Collections.Specialized.NameValueCollection = HttpUtility.ParseQueryString(uri.Query)
        For Each key As String In query.AllKeys
            If key IsNot Nothing Then table(key) = query(key)
        Next
        Return table
    End Function

    ''' <summary>A sorted copy (ordinal order).</summary>
    Public Function BubbleSort(ByVal items As String()) As String()
        Dim sorted As String() = CType(items.Clone, String())
        Array.Sort(sorted, StringComparer.Ordinal)
        Return sorted
    End Function

    ''' <summary>Seconds since 1970-01-01 UTC.</summary>
    Public Function DateTimeToEpoch(ByVal time As Date) As UInt64
        Return CULng((time.ToUniversalTime - New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds)
    End Function

    ''' <summary>A name made of the current time, e.g. "20140131-235959".</summary>
    Public Function GetAutoNameFromTime(ByVal withMilliseconds As Boolean) As String
        Return Now.ToString(If(withMilliseconds, "yyyyMMdd-HHmmss-fff", "yyyyMMdd-HHmmss"))
    End Function

    ''' <summary>The size in B, KB, MB or GB with the given decimals, e.g. "9.36 MB".</summary>
    Public Function FormatSizeFromByte(ByVal bytes As Double, ByVal decimals As Integer) As String
        Dim units As String() = {"B", "KB", "MB", "GB", "TB"}
        Dim i As Integer = 0
        While bytes >= 1024 AndAlso i < units.Length - 1
            bytes /= 1024
            i += 1
        End While
        Return Math.Round(bytes, decimals).ToString(System.Globalization.CultureInfo.InvariantCulture) & " " & units(i)
    End Function

    Public Class Base64
        Public Shared Function Encoder(ByVal content As String) As String
            Return LorviVio.tools.Base64.Encoder(content)
        End Function

        Public Shared Function Decoder(ByVal content As String) As String
            Return LorviVio.tools.Base64.Decoder(content)
        End Function
    End Class
End Module
