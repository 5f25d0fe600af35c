Imports EvneTia.EvneTia

''' <summary>
''' The record tab: start, pause and stop a recording of the chosen source into the recordings
''' folder, with its state and length, the list of recordings, and the schedule tasks, which start
''' and stop recordings at their times. The trial version stops a recording at three minutes.
''' </summary>
Public Class myTab_Record

    Private Const TrialSeconds As Integer = 180

    Private current As myRecordingItem = Nothing
    Private scheduleEnd As Date = Date.MaxValue
    Private ReadOnly startedScheduleTasks As New ArrayList
    Private _recStatus As RecordingStatus = RecordingStatus.Stopped

    Public Property isRestartedByInterval As Boolean = False
    Public Property isRestartedByScheduleTask As Boolean = False
    Public Property isRestartedBySilience As Boolean = False

    Public Property RecStatus As RecordingStatus
        Get
            Return _recStatus
        End Get
        Set(ByVal value As RecordingStatus)
            _recStatus = value
            ShowStatus()
        End Set
    End Property

    ''' <summary>
    ''' The width the tab's buttons and source list need.
    ''' </summary>
    Public ReadOnly Property MinWidth As Integer
        Get
            Return cbSource.Right + 8
        End Get
    End Property

    Public Sub Init()
        ChangeLanguageText()
        timer.Start()
    End Sub

    Public Sub ChangeLanguageText()
        Dim source As Integer = Math.Max(0, cbSource.SelectedIndex)
        cbSource.Items.Clear()
        cbSource.Items.AddRange(New String() {Lang.settingsRecord_SystemSound, Lang.settingsRecord_Microphone, Lang.settingsRecord_Both})
        cbSource.SelectedIndex = source
        ShowStatus()
        For Each item As myRecordingItem In pRecord.Controls
            item.ChangeLanguageText()
        Next
    End Sub

    Private Sub ShowStatus()
        btnRecord.Text = If(_recStatus = RecordingStatus.Stopped, Lang.btnStart, Lang.btnStop)
        btnPause.Text = If(_recStatus = RecordingStatus.Paused, Lang.btnResume, Lang.btnPause)
        btnPause.Enabled = _recStatus <> RecordingStatus.Stopped
        cbSource.Enabled = _recStatus = RecordingStatus.Stopped
        Dim state As String = Lang.TabRecord_StatusIdle
        If _recStatus = RecordingStatus.Recording Then state = Lang.TabRecord_StatusRecording
        If _recStatus = RecordingStatus.Paused Then state = Lang.TabRecord_StatusPaused
        lblStatus.Text = Lang.TabRecord_Status & ": " & state
        Dim seconds As Long = If(current IsNot Nothing, CLng(current.Duration.TotalSeconds), 0)
        lblDuration.Text = Lang.TabRecord_RecordedSoundDuration & ": " & Tools.GetDuration(seconds)
        Lang.Layout.Align2Previous(btnRecord, btnPause, cbSource, Nothing, Nothing, Nothing, Nothing)
        cbSource.Top = btnRecord.Top + (btnRecord.Height - cbSource.Height) \ 2
        Lang.Layout.Align2Previous(lblStatus, lblDuration, Nothing, Nothing, Nothing, Nothing, Nothing)
        lblDuration.Left += 10
        lblDuration.Top = lblStatus.Top
    End Sub

#Region "Recording"
    ''' <summary>
    ''' Starts recording the chosen source into a new file; False, with a message, when the
    ''' recorder can't.
    ''' </summary>
    Public Function StartRecording() As Boolean
        If _recStatus <> RecordingStatus.Stopped Then Return False
        If Func.ACA Is Nothing OrElse CoreAudio.ASR Is Nothing Then
            Msgbox.Show(Lang.TabRecord_RecorderIsNotReady, MsgBoxStyle.Critical, FindForm(), False)
            Return False
        End If
        If Not Func.ACA.RecordingDevice.HasRecordingDevice Then
            Msgbox.Show(Lang.TabRecord_NoInputDeviceDetected, MsgBoxStyle.Critical, FindForm(), False)
            Return False
        End If
        Dim file As String = myDownloadItem.NewFileName(Tools.GetAutoNameFromTime(), "mp3", Config.Record_OutputFolder)
        Dim source As RecordFrom = CType(cbSource.SelectedIndex, RecordFrom)
        If Not Func.ACA.Start(source) Then Tools.Log("The sound could not be routed to the recording device.")
        If StartRecorder(source, file) <> AudioSoundRecorder.enumErrorCodes.erOk Then
            Func.ACA.Stop()
            Msgbox.Show(Lang.TabRecord_CouldNotStartRecording, MsgBoxStyle.Critical, FindForm(), False)
            If CoreAudio.isXP AndAlso Config.Recording_ShowXPHelp Then frmXP.ShowDialog(FindForm())
            Return False
        End If
        current = New myRecordingItem(file)
        pRecord.Controls.Add(current)
        current.BringToFront()
        RecStatus = RecordingStatus.Recording
        Return True
    End Function

    ''' <summary>
    ''' Starts the recorder on the input that the source records from: on XP the default playback
    ''' device's stereo mix, elsewhere a WASAPI device; where none is found, on its default input.
    ''' </summary>
    Private Function StartRecorder(ByVal source As RecordFrom, ByVal file As String) As AudioSoundRecorder.enumErrorCodes
        Dim device As Integer = 0
        Dim channel As Integer = 0
        If CoreAudio.isXP Then
            If CoreAudio.canRecordFromStereoMixDevice(device, channel, Func.ACA.PlaybackDevice.DefaultPlaybackDevice_Name, Func.ACA.RecordingDevice.Devices) Then
                Return CoreAudio.ASR.StartRecordingFromInputChannel(device, channel, file)
            End If
        ElseIf CoreAudio.canRecordFromWASAPIDevice(source, device, Func.ACA) Then
            ' The device sound is found among the capture devices, the rest among the loopbacks.
            If source = RecordFrom.DeviceSound Then
                Return CoreAudio.ASR.StartRecordingFromWasapi(device, AudioSoundRecorder.enumWasapiDeviceTypes.wdtCapture, file)
            End If
            Return CoreAudio.ASR.StartRecordingFromWasapi(device, AudioSoundRecorder.enumWasapiDeviceTypes.wdtLoopback, file)
        End If
        Return CoreAudio.ASR.StartRecordingToFile(file)
    End Function

    Public Sub PauseRecording()
        If _recStatus <> RecordingStatus.Recording Then Return
        CoreAudio.ASR.PauseRecording()
        current.RecStatus = RecordingStatus.Paused
        RecStatus = RecordingStatus.Paused
    End Sub

    Public Sub ResumeRecording()
        If _recStatus <> RecordingStatus.Paused Then Return
        CoreAudio.ASR.ResumeRecording()
        current.RecStatus = RecordingStatus.Recording
        RecStatus = RecordingStatus.Recording
    End Sub

    ''' <summary>
    ''' Ends the recording and writes its file.
    ''' </summary>
    Public Sub StopRecording()
        If _recStatus = RecordingStatus.Stopped Then Return
        Dim ok As Boolean = CoreAudio.ASR.StopRecording() = AudioSoundRecorder.enumErrorCodes.erOk
        Func.ACA.Stop()
        current.Duration = CoreAudio.ASR.RecordedDuration
        current.RecStatus = If(ok, RecordingStatus.Completed, RecordingStatus.Stopped)
        ScheduleTasks.CurrentRunningTask = Nothing
        isRestartedByScheduleTask = False
        RecStatus = RecordingStatus.Stopped
    End Sub

    Private Sub btnRecord_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRecord.Click
        If _recStatus = RecordingStatus.Stopped Then StartRecording() Else StopRecording()
    End Sub

    Private Sub btnPause_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPause.Click
        If _recStatus = RecordingStatus.Paused Then ResumeRecording() Else PauseRecording()
    End Sub
#End Region

    ''' <summary>
    ''' Shows the recording's length, keeps the trial limit, and runs the schedule tasks.
    ''' </summary>
    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        If current IsNot Nothing AndAlso _recStatus <> RecordingStatus.Stopped Then
            current.Duration = CoreAudio.ASR.RecordedDuration
            current.ChangeLanguageText()
            If Not Reg.Registered AndAlso current.Duration.TotalSeconds >= TrialSeconds Then
                ' A task's recording cut by the trial ends the task, as its duration does.
                If ScheduleTasks.CurrentRunningTask Is Nothing Then
                    StopRecording()
                Else
                    scheduleEnd = Now
                End If
            End If
        End If
        RunSchedule()
        ShowStatus()
    End Sub

    ''' <summary>
    ''' A task that comes due starts a recording (one already running is stopped and a new one
    ''' started for the task), stopped after the task's duration; a task that asks to shut down
    ''' then closes the program.
    ''' </summary>
    Private Sub RunSchedule()
        Dim running As ScheduleTasks.clsTasks = ScheduleTasks.CurrentRunningTask
        If running IsNot Nothing AndAlso Now >= scheduleEnd Then
            StopRecording()
            If running.shutdown Then
                Tools.Log("Schedule task " & running.name & " is over: shutting down.")
                frmMain.Close()
                Return
            End If
        End If
        Dim closest As ScheduleTasks.clsTasks = Nothing
        For Each task As ScheduleTasks.clsTasks In If(ScheduleTasks.Tasks, New ScheduleTasks.clsTasks() {})
            Dim wait As Double = (task.start_time - Now).TotalSeconds
            If wait <= 0 AndAlso wait > -2 AndAlso Not startedScheduleTasks.Contains(task) Then
                startedScheduleTasks.Add(task)
                StopRecording()
                If StartRecording() Then
                    ScheduleTasks.CurrentRunningTask = task
                    isRestartedByScheduleTask = True
                    scheduleEnd = task.start_time.AddSeconds(task.duration)
                End If
            ElseIf wait > 0 AndAlso (closest Is Nothing OrElse task.start_time < closest.start_time) Then
                closest = task
            End If
        Next
        If closest Is Nothing Then
            lblSchedule.Text = Lang.scheduleNoScheduleTask
        Else
            lblSchedule.Text = Lang.scheduleClosestScheduleTask.Replace("#taskname#", closest.name).Replace("#seconds#", Tools.GetDuration(CLng((closest.start_time - Now).TotalSeconds)))
        End If
    End Sub
End Class
