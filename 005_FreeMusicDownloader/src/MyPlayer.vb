' Plays audio through one of two engines behind a single control: libZPlay for local files, and
' the hosted Windows Media Player control for remote, search and radio sources. A caller sets
' mediaURL, mediaTitle and mediaFrom, then calls Play, which always stops the current playback
' first and then picks the engine from mediaFrom. Every later handler (pause/resume, seek,
' position timer, volume) branches on mediaFrom in the same way, so mediaFrom must not change
' while something is playing. The PlayerStatus setter keeps the play button images, position
' slider and label in step with the status. Status text for radio is passed to listeners through
' events.
Imports FreeMusicDownloader.libZPlay
Imports WMPLib
Imports AxWMPLib

Public Class MyPlayer

    ''' <summary>
    ''' Created on the first local Play and reused afterwards; Stop closes its stream but keeps the
    ''' object. The local branches of pause, seek and the timer use it directly, so they depend on
    ''' Play having created it.
    ''' </summary>
    Dim zPlayer As ZPlay = Nothing
    ''' <summary>
    ''' Set by the play button whenever the player is not stopped. Stop reads and clears it to
    ''' decide whether a radio source raises eventStopPlayingRadio.
    ''' </summary>
    Private stoppedByClickingButton As Boolean = False
    ''' <summary>
    ''' Set when a local .wma file is sent to the WMP engine. Play then keeps the file-name label
    ''' instead of replacing it with "Connecting...".
    ''' </summary>
    Private isWMA As Boolean = False

    ''' <summary>
    ''' Backing value only; assigning PlayerStatus instead also updates the button images and the
    ''' slider.
    ''' </summary>
    Private Property player_status As PlayStatus = PlayStatus.Stopped
    Public Event eventPlayRadioStatusChanged(ByVal status As String)
    Public Event eventStopPlayingRadio()
    Public Event eventStartPlayingRadio()
    Public Property mediaTitle As String = ""
    Public Property mediaURL As String = ""
    Public Property mediaFrom As PlayAudioFrom = PlayAudioFrom.Local
    Public Property NowPlaying As String = "Now playing:"
    ''' <summary>
    ''' Whole seconds. Zero means the length is unknown (radio, or a stream with no duration); the
    ''' slider is then left disabled.
    ''' </summary>
    Public Property DurationSeconds As UInt32 = 0
    ''' <summary>
    ''' Items are cast to myMusicItem wherever they are iterated, so every row added to this list
    ''' must be one.
    ''' </summary>
    Public Property ListviewPlaylist As ListView = Nothing
    ''' <summary>
    ''' Every child control is cast to myRecordingItem when Play falls back to recordings.
    ''' </summary>
    Public Property PanelRecordItem As Panel = Nothing

    Private _Advertisement As String = "Enjoy music, enjoy life."
    ''' <summary>
    ''' Writes the label immediately, and the Stopped branch of PlayerStatus shows it again after
    ''' every stop.
    ''' </summary>
    Public Property Advertisement As String
        Set(ByVal value As String)
            _Advertisement = value
            lblNowPlaying.Text = value
        End Set
        Get
            Return _Advertisement
        End Get
    End Property

    ''' <summary>
    ''' Stopped resets the slider to 0, disables it, restores the advertisement and shows "0 /
    ''' duration". Paused only disables the slider. Playing only swaps in the pause icons, because
    ''' whether the slider is usable depends on the duration, which the callers decide.
    ''' </summary>
    Public Property PlayerStatus() As PlayStatus
        Get
            Return player_status
        End Get
        Set(ByVal value As PlayStatus)
            player_status = value
            Select Case player_status
                Case PlayStatus.Stopped
                    With btnPlay
                        .MouseDown_Image = My.Resources.play3
                        .MouseNormal_Image = My.Resources.play1
                        .MouseOver_Image = My.Resources.play2
                    End With
                    tbPosition.Value = 0
                    tbPosition.Enabled = False
                    lblNowPlaying.Text = Advertisement
                    ShowPosition(0, DurationSeconds)
                Case PlayStatus.Paused
                    With btnPlay
                        .MouseDown_Image = My.Resources.play3
                        .MouseNormal_Image = My.Resources.play1
                        .MouseOver_Image = My.Resources.play2
                    End With
                    tbPosition.Enabled = False
                Case PlayStatus.Playing
                    With btnPlay
                        .MouseDown_Image = My.Resources.paused3
                        .MouseNormal_Image = My.Resources.paused1
                        .MouseOver_Image = My.Resources.paused2
                    End With
            End Select
        End Set
    End Property

    Public Sub Init()

    End Sub
    ''' <summary>
    ''' Re-aligns the time label to the volume slider's right edge because the new text can change
    ''' its width. For radio, the trimmed text is forwarded so listeners can show the connection
    ''' state.
    ''' </summary>
    Private Sub ShowStausTips(ByVal tips As String)
        lblNowPlaying.Text = tips
        lblTime.Left = tbVolume.Left + tbVolume.Width - lblTime.Width
        If mediaFrom = PlayAudioFrom.Radio Then
            RaiseEvent eventPlayRadioStatusChanged(lblNowPlaying.Text.Trim())
        End If
    End Sub
    ''' <summary>
    ''' Only state 1 changes PlayerStatus; the other handled states change the text only. In state 3
    ''' with a Search source, a duration of 215.4 seconds becomes 215, and the slider gets Max 215
    ''' and is enabled. Every other WMP source (Remote as well as Radio) gets duration 0, a disabled
    ''' slider and eventStartPlayingRadio.
    ''' </summary>
    Private Sub wmpPlayer_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles wmpPlayer.PlayStateChange
        mediaTitle = mediaTitle.Trim()

        If e.newState = 9 Then ' new connection
            ShowStausTips(String.Format("Connecting...[{0}]", mediaTitle))
        End If

        If e.newState = 2 Then
            ShowStausTips(String.Format("Paused [{0}]", mediaTitle))
        End If
        If e.newState = 6 Then
            ShowStausTips(String.Format("Buffering... [{0}]", mediaTitle))
        End If
        If e.newState = 1 Then
            If mediaTitle = "" Then
                ShowStausTips("Stopped")
            Else
                ShowStausTips(String.Format("Stopped [{0}]", mediaTitle))
            End If

            ' Going through the setter also resets the slider and puts the advertisement back in
            ' the label. The "Stopped" text has already been raised to radio listeners by this
            ' point.
            PlayerStatus = PlayStatus.Stopped
        End If

        If e.newState = 3 Then
            ShowStausTips(String.Format("{0} {1}", NowPlaying, mediaTitle))

            If mediaFrom = PlayAudioFrom.Search Then
                ' The WMP duration is a Double in seconds; the conversion rounds it to whole
                ' seconds.
                DurationSeconds = CType(wmpPlayer.currentMedia.duration, UInt32)

                If DurationSeconds > 0 Then
                    With tbPosition
                        .Max = DurationSeconds
                        .Enabled = True
                    End With
                Else
                    tbPosition.Enabled = False
                End If
            Else
                DurationSeconds = 0
                tbPosition.Enabled = False

                RaiseEvent eventStartPlayingRadio()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Both values are formatted by Tools.GetDuration. Errors are only logged, so a failed format
    ''' leaves the previous text showing.
    ''' </summary>
    Private Sub ShowPosition(ByVal current As Integer, ByVal total As Integer)
        Try
            lblTime.Text = Tools.GetDuration(current) & " / " & Tools.GetDuration(total)
            lblTime.Left = tbVolume.Left + tbVolume.Width - lblTime.Width
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Stops first so only one engine is ever active. If mediaURL is empty for a Local source, it
    ''' falls back to the first playlist item, then to a selected completed recording, then to the
    ''' first completed recording. It does this by setting mediaURL and calling itself again. Any
    ''' exception stops playback and is logged.
    ''' </summary>
    Public Sub Play()
        Try
            [Stop]()

            If mediaFrom = PlayAudioFrom.Local Then
                If (IO.File.Exists(mediaURL)) Then
                    ' For example, "Song.WMA" lower-cases to ".wma". The file is then re-routed to
                    ' the WMP branch as Search, so its duration can enable the slider, and the
                    ' title becomes "Song".
                    If IO.Path.GetExtension(mediaURL).ToLower = ".wma" Then
                        mediaFrom = PlayAudioFrom.Search
                        mediaTitle = IO.Path.GetFileNameWithoutExtension(mediaURL)
                        lblNowPlaying.Text = NowPlaying & " " & IO.Path.GetFileNameWithoutExtension(mediaURL)

                        isWMA = True
                    End If
                End If
            End If

            Select Case mediaFrom
                Case PlayAudioFrom.Local
                    If mediaURL <> "" Then
                        If IO.File.Exists(mediaURL) Then
                            If zPlayer Is Nothing Then
                                zPlayer = New ZPlay
                            End If

                            With zPlayer
                                Dim StreamInfo As New TStreamInfo
                                Dim voll As Integer = 100
                                Dim volr As Integer = 100
                                ' The format is detected from the path, then the whole file is
                                ' read into memory and handed to OpenStream. FileShare.ReadWrite
                                ' lets the file open even while another writer still has it open.
                                Dim StreamFormat As TStreamFormat = zPlayer.GetFileFormat(mediaURL)

                                Dim fi As New IO.FileInfo(mediaURL)
                                Dim FileLen As Long = fi.Length
                                Dim mstream As New IO.FileStream(mediaURL, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                                Dim fileread As New IO.BinaryReader(mstream)
                                Dim b As Byte() = Nothing

                                b = fileread.ReadBytes(FileLen)
                                ' On failure the reader and stream are closed and the engine's
                                ' error is shown. PlayerStatus stays Stopped from the Stop call
                                ' above.
                                If Not zPlayer.OpenStream(True, False, b, CType(FileLen, UInteger), StreamFormat) Then
                                    fileread.Close()
                                    mstream.Close()
                                    Tools.Msgbox.Show(zPlayer.GetError, MsgBoxStyle.Critical, False, False)
                                    Exit Sub
                                End If
                                fileread.Close()
                                mstream.Close()

                                .GetStreamInfo(StreamInfo)
                                .GetPlayerVolume(voll, volr)
                                ' Whole seconds from libZPlay. The slider's maximum matches this,
                                ' so seek values are seconds too.
                                DurationSeconds = StreamInfo.Length.sec
                                With tbPosition
                                    .Max = DurationSeconds
                                    .Value = 0
                                    .Enabled = True
                                End With

                                ' The slider's current volume is applied before playback starts,
                                ' so a new stream begins at the level the user set.
                                .SetPlayerVolume(tbVolume.Value, tbVolume.Value)
                                .StartPlayback()
                                PlayerStatus = PlayStatus.Playing
                                TimerPosition.Enabled = True
                                ShowPosition(0, DurationSeconds)

                                lblNowPlaying.Text = NowPlaying & " " & IO.Path.GetFileNameWithoutExtension(mediaURL)

                                ' Highlights the playlist row whose full path equals mediaURL; the
                                ' first match wins.
                                If ListviewPlaylist IsNot Nothing Then
                                    With ListviewPlaylist
                                        For Each item As myMusicItem In .Items
                                            If item.FullName = mediaURL Then
                                                ShowCurrentPlayItem(item)
                                                Exit For
                                            End If
                                        Next
                                    End With
                                End If

                            End With
                        Else
                            Tools.Msgbox.Show(Lang.TabPlaylist_NoFile, MsgBoxStyle.Critical, False, False)
                        End If
                    Else ' play the first item
                        ' The recursive Play sets the highlight itself; Exit Select then skips the
                        ' recording fallback once a playlist item has been chosen.
                        If ListviewPlaylist IsNot Nothing Then
                            With ListviewPlaylist
                                If .Items.Count > 0 Then
                                    Dim musicItemFirst As myMusicItem = .Items(0)
                                    If IO.File.Exists(musicItemFirst.FullName) Then
                                        mediaURL = musicItemFirst.FullName
                                        mediaFrom = PlayAudioFrom.Local

                                        Play()

                                        ShowCurrentPlayItem(musicItemFirst)
                                        Exit Select
                                    End If
                                End If
                            End With
                        End If

                        ' The first pass counts selected recordings. If any are selected, the
                        ' first selected one that is completed and exists on disk is played;
                        ' otherwise the first completed, existing one is played. Exit Sub ends
                        ' this call after the recursive Play.
                        If PanelRecordItem IsNot Nothing Then
                            With PanelRecordItem
                                If .Controls.Count > 0 Then
                                    Dim selectedCount As Integer = 0
                                    For Each control As Control In .Controls
                                        Dim musicItem As myRecordingItem = control
                                        If musicItem.Selected Then
                                            selectedCount += 1
                                        End If
                                    Next

                                    ' has selected item
                                    If selectedCount > 0 Then
                                        For Each control As Control In .Controls
                                            Dim musicItem As myRecordingItem = control
                                            If musicItem.Selected Then
                                                If musicItem.RecStatus = RecordingStatus.Completed Then
                                                    If IO.File.Exists(musicItem.FullName) Then
                                                        mediaURL = musicItem.FullName
                                                        mediaFrom = PlayAudioFrom.Local

                                                        Play()
                                                        Exit Sub
                                                    End If
                                                End If
                                            End If
                                        Next
                                    Else
                                        ' play first
                                        For Each control As Control In .Controls
                                            Dim musicItem As myRecordingItem = control
                                            If musicItem.RecStatus = RecordingStatus.Completed Then
                                                If IO.File.Exists(musicItem.FullName) Then
                                                    mediaURL = musicItem.FullName
                                                    mediaFrom = PlayAudioFrom.Local

                                                    Play()
                                                    Exit Sub
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End With
                        End If
                    End If
                ' Remote, search and radio sources use the hidden WMP control. Whether the slider
                ' becomes usable is decided later, in PlayStateChange.
                Case PlayAudioFrom.Remote, PlayAudioFrom.Radio, PlayAudioFrom.Search
                    tbPosition.Enabled = False

                    ' The status is set to Playing before WMP confirms anything. The real
                    ' connection, buffering and duration arrive later through PlayStateChange.
                    wmpPlayer.URL = mediaURL
                    wmpPlayer.Ctlcontrols.play()
                    PlayerStatus = PlayStatus.Playing
                    TimerPosition.Enabled = True

                    If Not isWMA Then
                        lblNowPlaying.Text = String.Format("Connecting... [{0}]", mediaTitle)
                    End If

                    ' Radio has no length, so the time shows "0 / 0", and the connecting text is
                    ' also raised to listeners.
                    If mediaFrom = PlayAudioFrom.Radio Then
                        ShowStausTips(lblNowPlaying.Text)
                        DurationSeconds = 0
                        ShowPosition(0, 0)
                    End If
            End Select

        Catch ex As Exception
            [Stop]()
            Tools.Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles between Playing and Paused; a Stopped status falls through with no action. For WMP
    ''' sources, pausing is attempted only when WMP reports it is actually playing and allows Pause.
    ''' Otherwise, as with a live stream or while still connecting, the press stops playback
    ''' instead.
    ''' </summary>
    Private Sub PauseResume()
        Try
            Tools.Log("PauseResume")
            Select Case PlayerStatus
                Case PlayStatus.Playing
                    Tools.Log("Playing")
                    Select Case mediaFrom
                        Case PlayAudioFrom.Local
                            ' libZPlay keeps its position, so ResumePlayback continues from the
                            ' same point.
                            zPlayer.PausePlayback()
                            PlayerStatus = PlayStatus.Paused
                        Case PlayAudioFrom.Remote, PlayAudioFrom.Radio, PlayAudioFrom.Search
                            With wmpPlayer
                                Tools.Log("PlayAudioFrom.Remote")
                                If .playState = WMPPlayState.wmppsPlaying Then
                                    If wmpPlayer.Ctlcontrols.isAvailable("Pause") Then
                                        wmpPlayer.Ctlcontrols.pause()
                                        PlayerStatus = PlayStatus.Paused

                                        Tools.Log("wmppsPlaying Paused")

                                    Else
                                        [Stop]()

                                        Tools.Log("wmppsPlaying [Stop]")
                                    End If
                                Else
                                    [Stop]()
                                    Tools.Log("wmppsPlaying [Stop]")
                                End If
                            End With
                    End Select
                ' Resume does not check the engine's own state. It switches back to the matching
                ' engine, marks the status as Playing and gives the slider back to media with a
                ' length.
                Case PlayStatus.Paused
                    Select Case mediaFrom
                        Case PlayAudioFrom.Local
                            zPlayer.ResumePlayback()
                        Case PlayAudioFrom.Remote, PlayAudioFrom.Radio, PlayAudioFrom.Search
                            wmpPlayer.Ctlcontrols.play()
                    End Select
                    PlayerStatus = PlayStatus.Playing
                    tbPosition.Enabled = DurationSeconds > 0
            End Select
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when already Stopped, so the Stop at the start of Play costs nothing on a fresh
    ''' player. Both engines are stopped whatever the source. Non-radio sources raise
    ''' eventStopPlayingRadio on every stop, including a track change through Play.
    ''' </summary>
    Public Sub [Stop]()
        Try
            If PlayerStatus <> PlayStatus.Stopped Then
                If zPlayer IsNot Nothing Then
                    zPlayer.StopPlayback()
                    zPlayer.Close()
                End If

                wmpPlayer.Ctlcontrols.stop()
                PlayerStatus = PlayStatus.Stopped

                ' if radio and click stop button, you should reconnect
                If stoppedByClickingButton Or mediaFrom <> PlayAudioFrom.Radio Then
                    RaiseEvent eventStopPlayingRadio()

                    stoppedByClickingButton = False
                End If
            End If
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' While dragging, only the time text follows the thumb; the seek itself happens in
    ''' ValueChanged.
    ''' </summary>
    Private Sub tbPosition_Scroll(ByVal sender As Global.FreeMusicDownloader.MyTrackBar, ByVal value As Integer) Handles tbPosition.Scroll
        ShowPosition(value, DurationSeconds)
    End Sub
    ''' <summary>
    ''' The slider value is in seconds. Local files seek from the beginning by that many seconds,
    ''' and WMP sources set currentPosition directly.
    ''' </summary>
    Private Sub tbPosition_ValueChanged(ByVal sender As Global.FreeMusicDownloader.MyTrackBar, ByVal value As Integer) Handles tbPosition.ValueChanged
        Try
            Select Case mediaFrom
                Case PlayAudioFrom.Local
                    Dim tMethod As New TSeekMethod
                    tMethod = TSeekMethod.smFromBeginning

                    Dim tTime As New TStreamTime
                    tTime.sec = value
                    zPlayer.Seek(TTimeFormat.tfSecond, tTime, tMethod)
                Case PlayAudioFrom.Remote, PlayAudioFrom.Radio, PlayAudioFrom.Search
                    wmpPlayer.Ctlcontrols.currentPosition = value
            End Select
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Polls only while Playing and while the user is not dragging, so the thumb is not pulled back
    ''' mid-drag. For local files this is also where the end of a track is noticed: once libZPlay
    ''' reports it is no longer playing, Stop is called.
    ''' </summary>
    Private Sub TimerPosition_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPosition.Tick
        Try
            If PlayerStatus = PlayStatus.Playing Then
                If tbPosition.IsScrolling = False Then
                    Select Case mediaFrom
                        Case PlayAudioFrom.Local
                            Dim status As New TStreamStatus
                            zPlayer.GetStatus(status)

                            If status.fPlay Then
                                Dim pos As New TStreamTime
                                zPlayer.GetPosition(pos)

                                ShowPosition(pos.sec, DurationSeconds)

                                ' Keeps the thumb on the engine's position; Max was set to the
                                ' duration in Play.
                                tbPosition.Value = pos.sec
                            Else
                                [Stop]()
                            End If
                        Case PlayAudioFrom.Remote, PlayAudioFrom.Radio, PlayAudioFrom.Search
                            ' WMP returns a Double, which is rounded to whole seconds here.
                            Dim p As Integer = wmpPlayer.Ctlcontrols.currentPosition

                            ' Radio duration is forced to 0 on every tick, so the slider is never
                            ' moved for radio and the label shows the elapsed time against 0.
                            If mediaFrom = PlayAudioFrom.Radio Then
                                DurationSeconds = 0
                            End If

                            ShowPosition(p, DurationSeconds)

                            If DurationSeconds > 0 Then
                                tbPosition.Value = p
                            End If

                    End Select
                End If
            End If
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Compares by reference, so only the passed object is flagged and every other row is cleared.
    ''' A missing list surfaces as an exception, which is only logged.
    ''' </summary>
    Private Sub ShowCurrentPlayItem(ByVal musicItem As myMusicItem)
        Try
            For Each item As myMusicItem In ListviewPlaylist.Items
                If item Is musicItem Then
                    item.IsPlaying = True
                Else
                    item.IsPlaying = False
                End If
            Next
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Any press while not Stopped marks the button as the cause before pausing or resuming. Stop
    ''' reads that mark if the toggle ends up stopping a radio stream.
    ''' </summary>
    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click

        If PlayerStatus = PlayStatus.Stopped Then
            Play()
        Else
            stoppedByClickingButton = True

            PauseResume()
        End If
    End Sub

    ''' <summary>
    ''' Works only for local sources with a non-empty playlist. It finds the current track by full
    ''' path and steps back one, wrapping from the first row to the last. With 5 rows, position 3
    ''' gives 2 and position 0 gives 4; if the track is not found, row 0 is used. Nothing happens if
    ''' the chosen file no longer exists.
    ''' </summary>
    Private Sub btnPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPre.Click
        Try
            If mediaFrom = PlayAudioFrom.Local Then
                If ListviewPlaylist IsNot Nothing Then
                    With ListviewPlaylist
                        If .Items.Count > 0 Then
                            Dim index As Integer = 0
                            Dim HasItem As Boolean = False

                            For i As Integer = 0 To .Items.Count - 1
                                Dim musicItem As myMusicItem = .Items(i)

                                If musicItem.FullName = mediaURL Then
                                    HasItem = True

                                    If (i > 0) And (i <= .Items.Count - 1) Then
                                        index = i - 1
                                    Else
                                        index = .Items.Count - 1
                                    End If

                                    Exit For
                                End If
                            Next

                            If HasItem = False Then index = 0

                            Dim nextItem As myMusicItem = .Items(index)
                            If IO.File.Exists(nextItem.FullName) Then
                                mediaURL = nextItem.FullName
                                mediaFrom = PlayAudioFrom.Local
                                Play()
                                ShowCurrentPlayItem(nextItem)
                            End If
                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the previous button but steps forward, wrapping from the last row to the first. With
    ''' 5 rows, position 4 gives 0 and position 1 gives 2; if the track is not found, row 0 is used.
    ''' Nothing happens if the chosen file no longer exists.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            If mediaFrom = PlayAudioFrom.Local Then
                If ListviewPlaylist IsNot Nothing Then
                    With ListviewPlaylist
                        If .Items.Count > 0 Then
                            Dim index As Integer = 0
                            Dim HasItem As Boolean = False

                            For i As Integer = 0 To .Items.Count - 1
                                Dim musicItem As myMusicItem = .Items(i)

                                If musicItem.FullName = mediaURL Then
                                    HasItem = True

                                    If (i >= 0) And (i < .Items.Count - 1) Then
                                        index = i + 1
                                    Else
                                        index = 0
                                    End If

                                    Exit For
                                End If
                            Next

                            If HasItem = False Then index = 0

                            Dim nextItem As myMusicItem = .Items(index)
                            If IO.File.Exists(nextItem.FullName) Then
                                mediaURL = nextItem.FullName
                                mediaFrom = PlayAudioFrom.Local
                                Play()
                                ShowCurrentPlayItem(nextItem)
                            End If
                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both dragging and value changes. The same value goes to the left and right channels
    ''' for libZPlay, and to the WMP volume setting for streamed sources. Before the first local
    ''' Play there is no engine, so the local branch does nothing; Play applies the slider value
    ''' when it opens a file.
    ''' </summary>
    Private Sub tbVolume_Scroll(ByVal sender As Global.FreeMusicDownloader.MyTrackBar, ByVal value As Integer) Handles tbVolume.ValueChanged, tbVolume.Scroll
        Try
            Select Case mediaFrom
                Case PlayAudioFrom.Local
                    If zPlayer IsNot Nothing Then
                        zPlayer.SetPlayerVolume(value, value)
                    End If
                Case PlayAudioFrom.Remote, PlayAudioFrom.Radio, PlayAudioFrom.Search
                    wmpPlayer.settings.volume = value
            End Select
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
End Class
