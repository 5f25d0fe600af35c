Imports GarvoVia.ZenvitorMP3

''' <summary>
''' The download tab: the view list on the left (downloading, completed, all, video to MP3) and
''' the downloads on the right. Queued downloads start while fewer than MaxDownloads run; the
''' trial version runs one at a time.
''' </summary>
Public Class myTab_Download

    ''' <summary>
    ''' How many downloads run at once.
    ''' </summary>
    Public ReadOnly Property MaxDownloads As Integer
        Get
            Return If(Reg.Registered, 3, 1)
        End Get
    End Property

    Public Sub Init()
        treeviewDownload.Init()
        ChangeLanguageText()
        ' The history's downloads, oldest first as the list keeps them, then the unfinished ones.
        For Each done As DownloadTask.DownloadInfo In If(DownloadTask.GetInfo(), New DownloadTask.DownloadInfo() {})
            If done IsNot Nothing Then AddItem(myDownloadItem.FromHistory(done, pDownload))
        Next
        For Each item As myDownloadItem In DownloadTask.LoadUncompleteDownloadTask(pDownload)
            AddItem(item)
        Next
    End Sub

    Public Sub ChangeLanguageText()
        treeviewDownload.ChangeLanguageText()
    End Sub

    ''' <summary>
    ''' Stops the downloads and keeps the unfinished ones for the next start.
    ''' </summary>
    Public Sub Save()
        DownloadTask.SaveUncompleteDownloadTask(pDownload)
    End Sub

    ''' <summary>
    ''' The log of every download of this session in the list.
    ''' </summary>
    Public Function GetLogs() As String
        Dim text As New System.Text.StringBuilder
        For Each item As myDownloadItem In pDownload.Controls
            If item.Log = "" Then Continue For
            text.AppendLine(item.Title & " - " & item.linkUrl)
            text.AppendLine(item.Log)
        Next
        Return text.ToString()
    End Function

    ''' <summary>
    ''' Queues a search result; False when it is already in the list.
    ''' </summary>
    Public Function AddToDownload(ByVal info As Mp3Info) As Boolean
        ' An mp3skull result names only its file.
        Dim link As String = If(info.linkUrl <> "", info.linkUrl, info.fileUrl)
        For Each item As myDownloadItem In pDownload.Controls
            If item.linkUrl = link Then Return False
        Next
        Dim d As New myDownloadItem(link, info.fileUrl, info.Title, pDownload)
        d.FullName = myDownloadItem.NewFileName(info.Title, "mp3")
        ' A YouTube result is a video page: its sound is kept as MP3.
        If info.SearchFrom = SearchFrom.youtube Then
            Dim video As New VideoToMP3.Info
            video.VideoUrl = link
            video.OutputBitrate = Config.Download_Video2MP3Bitrate
            d.VideoToMP3Info = video
        End If
        Queue(d)
        Return True
    End Function

    ''' <summary>
    ''' Queues the audio of an online video, in the format and bitrate info asks for.
    ''' </summary>
    Public Sub AddVideoToMP3(ByVal info As VideoToMP3.Info)
        Dim d As New myDownloadItem(info.VideoUrl, "", info.VideoUrl, pDownload)
        d.VideoToMP3Info = info
        d.FullName = myDownloadItem.NewFileName(Tools.GetAutoNameFromTime(), info.OutputFormat.ToString().ToLower())
        Queue(d)
    End Sub

    Private Sub Queue(ByVal d As myDownloadItem)
        d.Queued = True
        AddItem(d)
        StartNext()
    End Sub

    Private Sub AddItem(ByVal d As myDownloadItem)
        d.Dock = DockStyle.Top
        AddHandler d.eventStatusChanged, AddressOf Item_StatusChanged
        AddHandler d.eventRemove, AddressOf Item_Remove
        pDownload.Controls.Add(d)
        d.BringToFront()
        ShowView(d)
    End Sub

    ''' <summary>
    ''' Starts queued downloads while there is room.
    ''' </summary>
    Public Sub StartNext()
        Dim running As Integer = 0
        For Each item As myDownloadItem In pDownload.Controls
            If item.DownloadStatus = DownloadStatus.Downloading Then running += 1
        Next
        Dim items As New ArrayList(pDownload.Controls)
        items.Reverse()
        For Each item As myDownloadItem In items
            If running >= MaxDownloads Then Exit For
            If item.Queued AndAlso item.DownloadStatus <> DownloadStatus.Downloading Then
                item.StartDownload()
                running += 1
            End If
        Next
    End Sub

    Private Sub Item_StatusChanged(ByVal item As myDownloadItem)
        If item.DownloadStatus = DownloadStatus.Complete Then PlayCompleteSound()
        ShowView(item)
        StartNext()
    End Sub

    Private Sub PlayCompleteSound()
        Try
            Using sound As New System.Media.SoundPlayer(My.Resources.Audio_DownloadComplete)
                sound.Play()
            End Using
        Catch ex As Exception
            Tools.Log(ex.Message)
        End Try
    End Sub

    Private Sub Item_Remove(ByVal item As myDownloadItem)
        If item.DownloadStatus <> DownloadStatus.Complete Then
            If Msgbox.Show(Lang.commRemoveConfim, MsgBoxStyle.Question, frmMain, False) <> DialogResult.Yes Then Return
            item.StopDownload()
            IO.File.Delete(item.FullName & ".tmp")
        Else
            DownloadTask.Remove(item.FullName)
        End If
        pDownload.Controls.Remove(item)
        item.Dispose()
        StartNext()
    End Sub

    ''' <summary>
    ''' Shows or hides a download as the chosen view asks.
    ''' </summary>
    Private Sub ShowView(ByVal item As myDownloadItem)
        Select Case treeviewDownload.CurrentTab
            Case DownloadTab.Downloading
                item.Visible = item.DownloadStatus <> DownloadStatus.Complete
            Case DownloadTab.Completed
                item.Visible = item.DownloadStatus = DownloadStatus.Complete
            Case Else
                item.Visible = True
        End Select
    End Sub

    Private Sub ShowViews(ByVal sender As Object, ByVal e As EventArgs) Handles treeviewDownload.eventDownloadingTabClick, treeviewDownload.eventCompletedTabClick, treeviewDownload.eventAllTabClick
        For Each item As myDownloadItem In pDownload.Controls
            ShowView(item)
        Next
    End Sub

    Private Sub treeviewDownload_eventVideoToMP3(ByVal sender As Object, ByVal e As EventArgs) Handles treeviewDownload.eventVideoToMP3
        Using dialog As New frmVideoToMP3
            If dialog.ShowDialog(FindForm()) = DialogResult.OK AndAlso dialog.VideoToMP3Info IsNot Nothing Then AddVideoToMP3(dialog.VideoToMP3Info)
        End Using
    End Sub
End Class
