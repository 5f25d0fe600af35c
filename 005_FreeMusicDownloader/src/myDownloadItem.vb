Imports System.Net
Imports System.Threading

''' <summary>
''' One download: it finds the file behind a search result or a video page, fetches it into
''' FullName.tmp (going on from where a stopped one ended, where the server allows ranges), names
''' it FullName when done, and for a video turns it into audio. The row shows title, progress,
''' status and links to start or pause, remove, play and open its folder.
''' </summary>
Public Class myDownloadItem

    Public Event eventStatusChanged(ByVal item As myDownloadItem)
    Public Event eventRemove(ByVal item As myDownloadItem)

    Private ReadOnly logText As New System.Text.StringBuilder
    Private worker As Thread = Nothing
    Private request As HttpWebRequest = Nothing
    Private fileStream As IO.FileStream = Nothing
    Private stopping As Boolean = False
    Private converter As VideoToMP3.Converter = Nothing
    Private _status As DownloadStatus = DownloadStatus.Waitting

    Public Sub New(ByVal url As String, ByVal fileUrl As String, ByVal title As String, ByVal p As Panel)
        InitializeComponent()
        linkUrl = url
        Me.fileUrl = fileUrl
        Me.Title = title
        lblTitle.Text = title
        llRemove.Text = Lang.btnRemove
        llOpen.Text = Lang.btnOpenFolder
        ShowStatus()
        ' The row's handle, made on the window's thread now, takes its status changes there from
        ' the download's thread, also while its tab has not been shown yet.
        CreateHandle()
    End Sub

    Public Property Title As String
    Public Property linkUrl As String
    Public Property fileUrl As String
    Public Property FullName As String = ""
    Public Property TotalSize As Long = 0
    Public Property DownloadSize As Long = 0
    ''' <summary>
    ''' The server sends parts of the file, so a stopped download goes on where it ended.
    ''' </summary>
    Public Property Range As Boolean = False
    Public Property Speed As String = ""
    Public Property VideoToMP3Info As VideoToMP3.Info = Nothing
    ''' <summary>
    ''' Set by the list when the download should start as soon as there is room.
    ''' </summary>
    Public Property Queued As Boolean = False

    Public ReadOnly Property Log As String
        Get
            SyncLock logText
                Return logText.ToString()
            End SyncLock
        End Get
    End Property

    Private Sub AddLog(ByVal text As String)
        SyncLock logText
            logText.AppendLine(String.Format("[{0:HH:mm:ss}] {1}", Now, text))
        End SyncLock
    End Sub

    Public Property DownloadStatus As DownloadStatus
        Get
            Return _status
        End Get
        Set(ByVal value As DownloadStatus)
            _status = value
            If IsHandleCreated AndAlso InvokeRequired Then
                BeginInvoke(New MethodInvoker(AddressOf StatusChanged))
            Else
                StatusChanged()
            End If
        End Set
    End Property

    Private Sub StatusChanged()
        ShowStatus()
        RaiseEvent eventStatusChanged(Me)
    End Sub

    Private _selectedByMouseDrag As Boolean = False
    Public Property SelectedByMouseDrag As Boolean
        Get
            Return _selectedByMouseDrag
        End Get
        Set(ByVal value As Boolean)
            _selectedByMouseDrag = value
            BackColor = If(value, Func.color_SelectedTaskItem_BackgroundColor, Color.White)
        End Set
    End Property

    Private Sub ShowStatus()
        Dim text As String
        Select Case _status
            Case DownloadStatus.Downloading
                text = Lang.TabDownload_Downloading
            Case DownloadStatus.Paused
                text = Lang.TabRecord_StatusPaused
            Case DownloadStatus.Converting
                text = Lang.commConverting
            Case DownloadStatus.Complete
                text = Lang.commCompleted
            Case DownloadStatus.Error
                text = Lang.commFileIncorrect.Replace("[#FileName#]", Title)
            Case Else
                text = Lang.commPreparing
        End Select
        If TotalSize > 0 Then
            progress.Value = CInt(Math.Min(1000, DownloadSize * 1000 \ TotalSize))
            text &= String.Format("   {0} / {1}", Tools.FormatSize(DownloadSize, 2), Tools.FormatSize(TotalSize, 2))
        End If
        If _status = DownloadStatus.Downloading AndAlso Speed <> "" Then text &= "   " & Speed
        If _status = DownloadStatus.Complete Then progress.Value = progress.Maximum
        lblStatus.Text = text
        lblTitle.Text = Title
        llStart.Text = If(_status = DownloadStatus.Complete, Lang.btnPlay, If(_status = DownloadStatus.Downloading, Lang.btnPause, Lang.btnStart))
        llStart.Enabled = _status <> DownloadStatus.Converting
        refreshTimer.Enabled = _status = DownloadStatus.Downloading OrElse _status = DownloadStatus.Converting
        OnResize(EventArgs.Empty)
    End Sub

    Private Sub refreshTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles refreshTimer.Tick
        ShowStatus()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        llOpen.Location = New Point(Width - llOpen.Width - 8, 4)
        llRemove.Location = New Point(llOpen.Left - llRemove.Width - 8, 4)
        llStart.Location = New Point(llRemove.Left - llStart.Width - 8, 4)
        lblTitle.Width = Math.Max(20, llStart.Left - 12)
        progress.Width = Width - 16
        lblStatus.Width = Width - 16
    End Sub

#Region "Downloading"
    ''' <summary>
    ''' Starts or goes on with the download on its own thread.
    ''' </summary>
    Public Sub StartDownload()
        If worker IsNot Nothing AndAlso worker.IsAlive Then Return
        If _status = DownloadStatus.Complete OrElse _status = DownloadStatus.Converting Then Return
        stopping = False
        Queued = False
        DownloadStatus = DownloadStatus.Downloading
        worker = New Thread(AddressOf Work)
        worker.IsBackground = True
        worker.Start()
    End Sub

    ''' <summary>
    ''' Stops a running download (it can go on later); a waiting one stays waiting.
    ''' </summary>
    Public Sub StopDownload()
        Queued = False
        stopping = True
        If converter IsNot Nothing Then converter.StopConvert()
        Dim r As HttpWebRequest = request
        If r IsNot Nothing Then r.Abort()
        If worker IsNot Nothing Then worker.Join(5000)
        If _status = DownloadStatus.Downloading OrElse _status = DownloadStatus.Converting Then DownloadStatus = DownloadStatus.Paused
    End Sub

    Public Sub CloseDownloadingFileStream()
        Dim fs As IO.FileStream = fileStream
        If fs IsNot Nothing Then fs.Close()
        fileStream = Nothing
    End Sub

    ''' <summary>
    ''' A file name in the folder (the download folder unless given) made from the title, not yet taken.
    ''' </summary>
    Friend Shared Function NewFileName(ByVal title As String, ByVal extension As String, Optional ByVal folder As String = "") As String
        If folder = "" Then folder = Config.Download_OutputFolder
        IO.Directory.CreateDirectory(folder)
        Dim name As String = String.Join("_", title.Split(IO.Path.GetInvalidFileNameChars())).Trim()
        If name = "" Then name = Tools.GetAutoNameFromTime()
        Dim path As String = IO.Path.Combine(folder, name & "." & extension)
        Dim i As Integer = 1
        While IO.File.Exists(path) OrElse IO.File.Exists(path & ".tmp")
            path = IO.Path.Combine(folder, String.Format("{0} ({1}).{2}", name, i, extension))
            i += 1
        End While
        Return path
    End Function

    ''' <summary>
    ''' A finished download of an earlier session, as the download history keeps it.
    ''' </summary>
    Friend Shared Function FromHistory(ByVal done As DownloadTask.DownloadInfo, ByVal p As Panel) As myDownloadItem
        Dim d As New myDownloadItem("", "", IO.Path.GetFileNameWithoutExtension(done.path), p)
        d.FullName = done.path
        d.TotalSize = New IO.FileInfo(done.path).Length
        d.DownloadSize = d.TotalSize
        d._status = DownloadStatus.Complete
        d.ShowStatus()
        Return d
    End Function

    Private Sub Work()
        Try
            Dim isVideo As Boolean = VideoToMP3Info IsNot Nothing
            ' A video task kept from an earlier session knows its link but not its video file's name.
            If fileUrl = "" OrElse (isVideo AndAlso VideoToMP3Info.OutputVideoFullName = "") Then FindFile(isVideo)
            Fetch()
            If stopping Then Return
            If isVideo Then
                DownloadStatus = DownloadStatus.Converting
                AddLog("Converting to " & FullName)
                VideoToMP3Info.OutputAudioFullName = FullName
                converter = New VideoToMP3.Converter(VideoToMP3Info)
                Dim ok As Boolean = converter.StartConvert()
                converter = Nothing
                If stopping Then Return
                If Not ok Then Throw New Exception("The video could not be turned into audio.")
                If VideoToMP3Info.DeleteVideo Then IO.File.Delete(VideoToMP3Info.OutputVideoFullName)
                TotalSize = New IO.FileInfo(FullName).Length
                DownloadSize = TotalSize
            End If
            AddLog("Saved " & FullName)
            SyncLock GetType(DownloadTask)
                DownloadTask.Add(FullName)
            End SyncLock
            If Func.RP IsNot Nothing Then Func.RP.DownloadSuccessUrl_Add(linkUrl)
            DownloadStatus = DownloadStatus.Complete
        Catch ex As Exception
            If stopping Then Return
            AddLog(ex.Message)
            Tools.Log(ex.ToString)
            If Func.RP IsNot Nothing Then Func.RP.DownloadErrorUrl_Add(linkUrl)
            DownloadStatus = DownloadStatus.Error
        Finally
            CloseDownloadingFileStream()
            request = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Finds the address of the file: the music file behind a search result, or the video of a
    ''' video page.
    ''' </summary>
    Private Sub FindFile(ByVal isVideo As Boolean)
        AddLog("Looking up " & linkUrl)
        If isVideo Then
            Dim info As GarvoVia.VideoInfo = Func.AV.GetInfo(linkUrl)
            If info Is Nothing OrElse info.urlVideo = "" Then Throw New Exception("No video found at " & linkUrl & If(info IsNot Nothing, " " & info.errInfo, ""))
            fileUrl = info.urlVideo
            If info.Title <> "" AndAlso DownloadSize = 0 Then
                Title = info.Title
                FullName = NewFileName(Title, IO.Path.GetExtension(FullName).TrimStart("."c))
            End If
            VideoToMP3Info.OutputVideoFullName = IO.Path.ChangeExtension(FullName, "video." & info.ExtName)
        Else
            Dim found As String = New GarvoVia.ZenvitorMP3.GetMp3Info().getFileUrl(linkUrl)
            ' The tracker's page itself (or "Error:...") comes back when it names no file.
            If Not found.StartsWith("http") Then Throw New Exception("No music file found at " & linkUrl)
            fileUrl = found
        End If
        AddLog("File " & fileUrl)
    End Sub

    ''' <summary>
    ''' Fetches fileUrl into FullName.tmp and names it when complete (the video's own name for a
    ''' video).
    ''' </summary>
    Private Sub Fetch()
        Dim temp As String = FullName & ".tmp"
        DownloadSize = If(IO.File.Exists(temp), New IO.FileInfo(temp).Length, 0)
        request = CType(WebRequest.Create(fileUrl), HttpWebRequest)
        If DownloadSize > 0 AndAlso Range Then request.AddRange(DownloadSize)
        Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
            Dim resumed As Boolean = response.StatusCode = HttpStatusCode.PartialContent
            If Not resumed Then DownloadSize = 0
            Range = resumed OrElse response.Headers("Accept-Ranges") = "bytes"
            If response.ContentLength >= 0 Then TotalSize = DownloadSize + response.ContentLength
            AddLog(If(resumed, "Going on from " & DownloadSize, "Downloading") & " (" & TotalSize & " bytes)")
            fileStream = New IO.FileStream(temp, If(resumed, IO.FileMode.Append, IO.FileMode.Create))
            Using input As IO.Stream = response.GetResponseStream()
                Dim buffer(65535) As Byte
                Dim clock As Stopwatch = Stopwatch.StartNew()
                Dim lastBytes As Long = DownloadSize
                Dim n As Integer = input.Read(buffer, 0, buffer.Length)
                While n > 0 AndAlso Not stopping
                    fileStream.Write(buffer, 0, n)
                    DownloadSize += n
                    If clock.ElapsedMilliseconds >= 1000 Then
                        Speed = Tools.FormatSize((DownloadSize - lastBytes) * 1000 / clock.ElapsedMilliseconds, 1) & "/s"
                        lastBytes = DownloadSize
                        clock.Restart()
                    End If
                    n = input.Read(buffer, 0, buffer.Length)
                End While
            End Using
        End Using
        CloseDownloadingFileStream()
        If stopping Then Return
        If TotalSize > 0 AndAlso DownloadSize < TotalSize Then Throw New Exception("The server ended the file early.")
        TotalSize = DownloadSize
        Dim target As String = If(VideoToMP3Info IsNot Nothing, VideoToMP3Info.OutputVideoFullName, FullName)
        If IO.File.Exists(target) Then IO.File.Delete(target)
        IO.File.Move(temp, target)
    End Sub
#End Region

#Region "Links"
    Private Sub llStart_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llStart.LinkClicked
        Select Case _status
            Case DownloadStatus.Complete
                frmMain.PlayMedia(PlayAudioFrom.Local, FullName, Title)
            Case DownloadStatus.Downloading
                StopDownload()
            Case Else
                Queued = True
                RaiseEvent eventStatusChanged(Me)
        End Select
    End Sub

    Private Sub llRemove_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llRemove.LinkClicked
        RaiseEvent eventRemove(Me)
    End Sub

    Private Sub llOpen_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llOpen.LinkClicked
        If IO.File.Exists(FullName) Then
            Tools.BrowseAndSeletedFile(FullName)
        Else
            Tools.Open(IO.Path.GetDirectoryName(FullName))
        End If
    End Sub
#End Region

End Class
