' Keeps a shared, in-memory list of finished audio downloads and saves unfinished downloads so
' they can resume. Add appends an entry only for an existing audio file and raises the shared
' Changed flag; GetInfo hands the array out and lowers the flag, so a caller can poll Changed and
' fetch only when needed. The finished list goes to and from one XML file, stored newest first.
' Unfinished items are taken from a panel's download controls, written as XML to a second file,
' and rebuilt into stopped, waiting controls on load.
Imports System.IO
Imports System.Xml

Public Class DownloadTask
    ''' <summary>
    ''' Size and duration are kept as display text: size comes from the file length through
    ''' Tools.FormatSize with two decimals, and duration from MediaInfo seconds through
    ''' Tools.GetDuration.
    ''' </summary>
    Class DownloadInfo
        Public Property path As String = ""
        Public Property duration As String = ""
        Public Property [date] As Date
        Public Property size As String = ""
    End Class

    ''' <summary>
    ''' Starts True so the first poll picks up the list, including what LoadCompleteDownloadTask
    ''' filled in.
    ''' </summary>
    Public Shared Changed As Boolean = True
    ''' <summary>
    ''' Grows by one slot on each append. Remove leaves empty (Nothing) slots in place, so readers
    ''' must skip them, as SaveCompleteDownloadTask does.
    ''' </summary>
    Public Shared Property DownloadCompleteLists As DownloadInfo()

    ''' <summary>
    ''' Non-audio paths and missing paths are dropped without any error.
    ''' </summary>
    Public Shared Sub Add(path As String)
        If IO.File.Exists(path) Then
            Dim info As MediaInfo.Info = MediaInfo.getMediaInfo(path)
            If info.isAudio Then
                Dim fi As IO.FileInfo = New IO.FileInfo(path)
                Dim duration As String = Tools.GetDuration(info.seconds)
                Dim count As Integer = 0

                If DownloadCompleteLists IsNot Nothing Then
                    count = DownloadCompleteLists.Length
                End If
                ' The array grows one slot per add: with 3 entries, count is 3 and ReDim Preserve
                ' (3) gives 4 slots, so the new entry goes to index 3. With no array, count is 0
                ' and one slot is made.
                ReDim Preserve DownloadCompleteLists(count)

                DownloadCompleteLists(count) = New DownloadInfo
                With DownloadCompleteLists(count)
                    .path = path
                    .duration = duration
                    .date = Now.Date
                    .size = Tools.FormatSize(fi.Length, 2)
                End With

                Changed = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the first entry with this exact path is cleared. The array keeps its length, so the
    ''' slot stays as Nothing.
    ''' </summary>
    Public Shared Sub Remove(path As String)
        If DownloadCompleteLists IsNot Nothing Then
            For i As Integer = 0 To DownloadCompleteLists.Length - 1
                If DownloadCompleteLists(i) IsNot Nothing Then
                    If DownloadCompleteLists(i).path = path Then
                        DownloadCompleteLists(i) = Nothing
                        Exit For
                    End If
                End If
            Next
            Changed = False
        End If

    End Sub
    Public Shared Sub Clear()
        DownloadCompleteLists = Nothing
        Changed = False
    End Sub
    Public Shared Function GetInfo() As DownloadInfo()
        Changed = False
        Return DownloadCompleteLists
    End Function

    ''' <summary>
    ''' Entries whose file no longer exists on disk are skipped. Size is measured again from the
    ''' current file and not read from the XML.
    ''' </summary>
    Public Shared Sub LoadCompleteDownloadTask()
        If IO.File.Exists(Config.file_xml_downloadList) Then
            Dim doc As New XmlDocument
            doc.Load(Config.file_xml_downloadList)
            Dim nodes As XmlNodeList = doc.SelectNodes("/items/item")

            Dim count As Integer = 0
            ' The file holds the newest first, so it is read from its end: the list stays oldest
            ' first, as Add builds it.
            For i As Integer = nodes.Count - 1 To 0 Step -1
                Dim path As String = nodes(i).Attributes("path").Value
                If IO.File.Exists(path) Then
                    ' count only advances for files that exist, so skipped entries leave no gaps
                    ' in the array.
                    ReDim Preserve DownloadCompleteLists(count)
                    DownloadCompleteLists(count) = New DownloadInfo
                    With DownloadCompleteLists(count)
                        .path = path
                        .duration = nodes(i).Attributes("duration").Value
                        .date = CDate(nodes(i).Attributes("date").Value)
                        Dim fi As New IO.FileInfo(path)
                        .size = Tools.FormatSize(fi.Length, 2)
                    End With
                    count += 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Always writes the file, even with an empty list, leaving just an empty items element. Only
    ''' path is XML-encoded; duration and date go in as they are.
    ''' </summary>
    Public Shared Sub SaveCompleteDownloadTask()
        Dim sb As New Text.StringBuilder
        sb.Append("<?xml version=""1.0"" encoding=""utf-8""?><items>")

        If DownloadCompleteLists IsNot Nothing Then
            ' Walking from the last slot to the first writes the newest entry first, which is the
            ' order LoadCompleteDownloadTask reads back in reverse.
            For i As Integer = DownloadCompleteLists.Length - 1 To 0 Step -1
                If DownloadCompleteLists(i) IsNot Nothing Then
                    With DownloadCompleteLists(i)
                        sb.Append(String.Format("<item path=""{0}"" duration=""{1}"" date=""{2}"" />", Tools.XML.Encode(.path), .duration, .date.ToShortDateString))
                    End With
                End If
            Next
        End If

        sb.Append("</items>")

        File.WriteAllText(Config.file_xml_downloadList, sb.ToString)
    End Sub
    ''' <summary>
    ''' Every control in the panel is cast to myDownloadItem. Each unfinished item is stopped and
    ''' its file stream closed before its state is written. Any exception is logged, and the file is
    ''' then not written.
    ''' </summary>
    Public Shared Sub SaveUncompleteDownloadTask(p As Panel)
        Try
            Dim sb As New Text.StringBuilder
            sb.AppendLine("<?xml version=""1.0""?>")
            sb.AppendLine("<items>")

            For Each i As myDownloadItem In p.Controls
                With i
                    If .DownloadStatus <> DownloadStatus.Complete Then
                        .StopDownload()
                        .CloseDownloadingFileStream()


                        ' Numbers and flags go in attributes, while free text (title, URLs, path)
                        ' is wrapped in CDATA so it needs no escaping.
                        sb.AppendLine(String.Format("<item bytes=""{0}"" range=""{1}"">", .TotalSize, .Range))
                        sb.AppendLine(String.Format("<title><![CDATA[{0}]]></title>", .Title))
                        sb.AppendLine(String.Format("<url><![CDATA[{0}]]></url>", .linkUrl))
                        sb.AppendLine(String.Format("<file><![CDATA[{0}]]></file>", .fileUrl))
                        sb.AppendLine(String.Format("<location><![CDATA[{0}]]></location>", .FullName))

                        If .VideoToMP3Info IsNot Nothing Then
                            With .VideoToMP3Info
                                sb.AppendLine(String.Format("<video2mp3 format=""{0}"" bitrate=""{1}"" deletevideo=""{2}"">", CInt(.OutputFormat).ToString, .OutputBitrate, .DeleteVideo))
                                sb.AppendLine(String.Format("<url><![CDATA[{0}]]></url>", .VideoUrl))
                                sb.AppendLine("</video2mp3>")
                            End With
                        End If

                        sb.AppendLine("</item>")
                    End If
                End With
            Next

            sb.AppendLine("</items>")

            File.WriteAllText(Config.file_xml_download, sb.ToString, System.Text.Encoding.UTF8)
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns new controls that are not yet added to the panel. If an exception occurs, it is
    ''' logged and the items built up to that point are still returned.
    ''' </summary>
    Public Shared Function LoadUncompleteDownloadTask(p As Panel) As ArrayList
        Dim arr As New ArrayList()
        Try
            If IO.File.Exists(Config.file_xml_download) Then
                Dim doc As XmlDocument = New XmlDocument
                doc.Load(Config.file_xml_download)

                Dim nodes As XmlNodeList = doc.SelectNodes("/items/item")
                For Each node As XmlNode In nodes
                    Dim downloadUrl As String = node("url").InnerText
                    Dim fileUrl As String = ""
                    ' The file element is optional, so older saved lists without it still load
                    ' with an empty fileUrl.
                    If node("file") IsNot Nothing Then fileUrl = node("file").InnerText

                    Dim title As String = node("title").InnerText.Trim
                    Dim filePath As String = node("location").InnerText.Trim
                    Dim totalSize As Long = Long.Parse(node.Attributes("bytes").Value.Trim)
                    Dim range As Boolean = Boolean.Parse(node.Attributes("range").Value.Trim)

                    Dim downloaded As Long = 0
                    ' Progress comes from the length of the ".tmp" partial file. If that file is
                    ' missing, the download restarts from 0 bytes.
                    Dim tempFile As String = filePath & ".tmp"
                    ' An item whose final file already exists is taken as finished and left out of
                    ' the result.
                    If Not IO.File.Exists(filePath) Then
                        If IO.File.Exists(tempFile) Then
                            Dim fs As Stream = IO.File.OpenRead(tempFile)
                            downloaded = fs.Length
                            fs.Close()
                        End If

                        Dim d As New myDownloadItem(downloadUrl, fileUrl, title, p)

                        With d
                            .Dock = DockStyle.Top
                            .DownloadStatus = DownloadStatus.Waitting
                            .FullName = filePath
                            .TotalSize = totalSize
                            .DownloadSize = downloaded
                            .Range = range
                            .Speed = 0 & "Kib"
                            ' Each restored item is stopped, so nothing resumes until it is
                            ' started again.
                            .StopDownload()
                        End With

                        If node.HasChildNodes Then
                            Dim v2mNode = node.SelectSingleNode("video2mp3")
                            If v2mNode IsNot Nothing Then

                                Dim format As VideoToMP3.ConvertToAudioFormat = CType(CInt(v2mNode.Attributes("format").Value), VideoToMP3.ConvertToAudioFormat)
                                ' 256 is used when the saved item has no bitrate attribute.
                                Dim bitrate As Integer = 256
                                If v2mNode.Attributes("bitrate") IsNot Nothing Then
                                    bitrate = CInt(v2mNode.Attributes("bitrate").Value)
                                End If
                                Dim deletevideo As Boolean = CBool(v2mNode.Attributes("deletevideo").Value)
                                Dim videourl As String = v2mNode("url").InnerText.Trim

                                Dim info As VideoToMP3.Info = New VideoToMP3.Info
                                With info
                                    .OutputFormat = format
                                    .OutputBitrate = bitrate
                                    .DeleteVideo = deletevideo
                                    .VideoUrl = videourl
                                End With
                                d.VideoToMP3Info = info
                            End If
                        End If

                        arr.Add(d)
                    End If
                Next
            End If
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
        Return arr
    End Function
End Class
