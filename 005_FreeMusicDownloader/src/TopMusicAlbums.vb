' Downloads the top-ten songs and albums Atom feeds over HTTP, takes each entry's title and name,
' and writes them to a flat XML file of item elements with title and display children.
' LoadTopSongsAlbums runs the songs load and then the albums load. Each load fetches its feed,
' passes the text to FetchAppleXml with its target path from Config, and logs any exception
' instead of throwing it.
Imports System.Xml

Public Class TopMusicAlbums

    Private Shared Sub FetchAppleXml(ByVal html As String, ByVal saveFile As String)
        Dim doc As New XmlDocument
        doc.Load(Tools.GetStreamFromString(html))
        Dim nsmgr As New XmlNamespaceManager(doc.NameTable)
        nsmgr.AddNamespace("im", "http://itunes.apple.com/rss")
        ' Both managers share the document's name table: this one maps the base prefix to the Atom
        ' namespace, and the other maps the im prefix.
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("base", "http://www.w3.org/2005/Atom")
        Dim node As XmlNode = doc.SelectSingleNode("/base:feed", ns)
        Dim sb As New System.Text.StringBuilder
        sb.Append("<?xml version=""1.0"" encoding=""utf-8""?>")
        sb.Append("<Zenvitor>")
        Dim count As Integer = 0
        For Each node_item As XmlNode In node.ChildNodes
            ' Entries are matched by their unprefixed name because the feed declares Atom as its
            ' default namespace. A missing title or im:name element throws, and the calling Load
            ' method logs the error.
            If node_item.Name = "entry" Then
                Dim title As String = node_item("title").InnerText.Trim()
                Dim node_name As XmlNode = node_item.SelectSingleNode("im:name", nsmgr)
                Dim display As String = node_name.InnerText.Trim()
                If title <> "" And display <> "" Then
                    sb.Append("<item>")
                    sb.AppendLine(String.Format("<title><![CDATA[{0}]]></title>", title))
                    sb.AppendLine(String.Format("<display><![CDATA[{0}]]></display>", display))
                    sb.Append("</item>")
                    count += 1
                End If
            End If
        Next
        sb.Append("</Zenvitor>")
        ' If fewer than five usable items are found, any existing file is left as it was: ten
        ' entries write the file, four do not.
        If count >= 5 Then
            IO.File.WriteAllText(saveFile, sb.ToString, System.Text.Encoding.UTF8)
        End If
    End Sub

    Private Shared Sub FetchYahooXml(ByVal html As String)
        Dim doc As New XmlDocument
        doc.Load(Tools.GetStreamFromString(html))
    End Sub

    Public Shared Sub LoadTop10Songs()
        Try
            Dim strUrl As String = "http://ax.itunes.apple.com/WebObjects/MZStoreServices.woa/ws/RSS/topsongs/limit=10/xml"
            Dim apple_html As String = EasyHttp.Send(strUrl, "", EasyHttp.HTTPMethod.HTTP_GET, "")
            FetchAppleXml(apple_html, Config.file_xml_Top10_Songs)
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    Public Shared Sub LoadTop10Albums()
        Try
            Dim strUrl As String = "http://ax.itunes.apple.com/WebObjects/MZStoreServices.woa/ws/RSS/topalbums/limit=10/xml"
            Dim apple_html As String = EasyHttp.Send(strUrl, "", EasyHttp.HTTPMethod.HTTP_GET, "")
            FetchAppleXml(apple_html, Config.file_xml_Top10_Albums)
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    Public Shared Sub LoadTopSongsAlbums()
        LoadTop10Songs()
        LoadTop10Albums()
    End Sub

End Class
