Imports System.Threading
Imports CoreAudio = EvneTia.EvneTia.CoreAudio
Imports FreeMusicDownloader

''' <summary>
''' The record tab (recording, pause, the trial limit, the XP help) and the schedule tasks (the
''' dialog, ScheduleTasks.xml and their running), through the main window.
''' </summary>
Public Class RecordTabTests

    ''' <summary>The recorder's device with a clock that has already run a while.</summary>
    Private Class AheadRecorder
        Inherits AudioSoundRecorder.AudioSoundRecorder
        Public Ahead As TimeSpan

        Public Overrides ReadOnly Property RecordedDuration As TimeSpan
            Get
                Return MyBase.RecordedDuration + Ahead
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The window starts before a test's body is compiled, which may set up the program's classes
    ''' (Config reads the data folder once).
    ''' </summary>
    Public Sub New()
        FreeMusicDownloaderApp.Ensure()
    End Sub

    Private Shared closeAsked As Boolean = False

    ''' <summary>Where the program would end, the tests keep it open and note that it asked to.</summary>
    Private Shared Sub KeepOpen(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        closeAsked = True
        e.Cancel = True
    End Sub

    Private Shared ReadOnly Property RecordTab As myTab_Record
        Get
            Return Main.tabControl.tabRecord
        End Get
    End Property

    Private Shared Function Recordings() As myRecordingItem()
        Return OnUI(Function() RecordTab.pRecord.Controls.Cast(Of myRecordingItem).ToArray())
    End Function

    ''' <summary>
    ''' Runs a test on the record tab, then leaves the tab stopped, its list empty and the window
    ''' on the tab it was on.
    ''' </summary>
    Private Shared Sub OnRecordTab(ByVal body As Action)
        Dim before As Tab = OnUI(Function() Main.tabControl.currentTab)
        OnUI(Sub() Main.tabControl.ChangeTab(Tab.Record, True))
        Try
            body()
        Finally
            OnUI(Sub()
                     RecordTab.StopRecording()
                     For Each item As myRecordingItem In RecordTab.pRecord.Controls.Cast(Of myRecordingItem).ToArray()
                         item.Dispose()
                     Next
                     Main.tabControl.ChangeTab(before, True)
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub RecordingHoldsItsLengthWhilePausedAndLeavesAFileThePlayerPlays()
        OnRecordTab(
            Sub()
                OnUI(Sub()
                         RecordTab.cbSource.SelectedIndex = EvneTia.EvneTia.RecordFrom.DeviceSound
                         RecordTab.btnRecord.PerformClick()
                     End Sub)
                Assert.Equal(RecordingStatus.Recording, OnUI(Function() RecordTab.RecStatus))
                Assert.Contains(Lang.TabRecord_StatusRecording, OnUI(Function() RecordTab.lblStatus.Text))
                Thread.Sleep(2000)
                OnUI(AddressOf RecordTab.btnPause.PerformClick)
                Thread.Sleep(600)
                Dim item As myRecordingItem = Recordings().Single()
                Dim paused As TimeSpan = OnUI(Function() item.Duration)
                Thread.Sleep(1500)
                Assert.Equal(paused, OnUI(Function() item.Duration))
                Assert.Contains(Lang.TabRecord_StatusPaused, OnUI(Function() RecordTab.lblStatus.Text))
                Assert.Contains(Tools.GetDuration(CLng(paused.TotalSeconds)), OnUI(Function() RecordTab.lblDuration.Text))
                OnUI(AddressOf RecordTab.btnPause.PerformClick)
                Thread.Sleep(1000)
                OnUI(AddressOf RecordTab.btnRecord.PerformClick)

                Assert.Equal(RecordingStatus.Stopped, OnUI(Function() RecordTab.RecStatus))
                Assert.Equal(RecordingStatus.Completed, OnUI(Function() item.RecStatus))
                ' Two seconds before the pause and one after; the pause left out.
                Dim length As Double = OnUI(Function() item.Duration.TotalSeconds)
                Assert.InRange(length, 2.9, 4.5)
                Assert.InRange(MediaInfo.getMediaInfo(item.FullName).millisecond / 1000, length - 0.3, length + 0.3)

                ' Its Play link plays it in the player.
                Dim player As MyPlayer = Main.mySearch1.ctlPlayer
                OnUI(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(item.llPlay, {New LinkLabelLinkClickedEventArgs(item.llPlay.Links(0))}))
                Assert.Equal(item.FullName, OnUI(Function() player.mediaURL))
                Assert.Equal(PlayStatus.Playing, OnUI(Function() player.PlayerStatus))
                OnUI(AddressOf player.Stop)
            End Sub)
    End Sub

    <Fact>
    Public Sub InTheTrialARecordingStopsAtThreeMinutes()
        OnRecordTab(
            Sub()
                Dim device As AudioSoundRecorder.AudioSoundRecorder = CoreAudio.ASR
                ' The tab reads the length from the recorder: this one's clock starts at 2:58.
                CoreAudio.ASR = New AheadRecorder With {.Ahead = TimeSpan.FromSeconds(178)}
                Try
                    Assert.False(Reg.Registered)
                    Dim clock As Stopwatch = Stopwatch.StartNew()
                    OnUI(AddressOf RecordTab.btnRecord.PerformClick)
                    WaitOnUI(Function() RecordTab.RecStatus = RecordingStatus.Stopped, "the trial's stop", 10)
                    ' It ran until its length reached 3:00, not less.
                    Assert.True(clock.Elapsed.TotalSeconds >= 1.9)
                    Dim item As myRecordingItem = Recordings().Single()
                    Assert.Equal(RecordingStatus.Completed, OnUI(Function() item.RecStatus))
                    Assert.InRange(OnUI(Function() item.Duration.TotalSeconds), 180, 181.5)
                    Assert.True(File.Exists(item.FullName))
                Finally
                    CoreAudio.ASR = device
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub OnXPARecordingThatCannotStartShowsTheHelpUntilToldNotTo()
        OnRecordTab(
            Sub()
                Dim xp As Boolean = CoreAudio.isXP
                CoreAudio.isXP = True
                ' The recorder is already recording, so it won't start another.
                CoreAudio.ASR.StartRecordingToFile(Path.Combine(DataFolder, "busy.wav"))
                Try
                    For Each showHelp As Boolean In {True, False}
                        Main.BeginInvoke(New MethodInvoker(AddressOf RecordTab.btnRecord.PerformClick))
                        CloseMessage()
                        If showHelp Then
                            Dim help As frmXP = OpenForm(Of frmXP)()
                            OnUI(Sub()
                                     help.ckDontShow.Checked = True
                                     help.btnClose.PerformClick()
                                 End Sub)
                            Assert.False(Config.Recording_ShowXPHelp)
                        Else
                            Thread.Sleep(1000)
                            Assert.False(OnUI(Function() Application.OpenForms.OfType(Of frmXP)().Any()))
                        End If
                        Assert.Equal(RecordingStatus.Stopped, OnUI(Function() RecordTab.RecStatus))
                        Assert.Empty(Recordings())
                    Next
                Finally
                    CoreAudio.ASR.StopRecording()
                    CoreAudio.isXP = xp
                    Config.Recording_ShowXPHelp = True
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ScheduleTasksAreSavedReadBackAndDeleted()
        Dim morning As Date = Now.AddHours(1)
        Dim night As Date = Now.AddHours(2)
        Try
            Dim dialog As frmScheduleTask = ClickAndWaitFor(Of frmScheduleTask)(Main.menuScheduleTask)
            OnUI(Sub()
                     dialog.txtTaskName.Text = "Morning"
                     dialog.dtpStartTime.Value = morning
                     dialog.dtpDuration.Value = Today.AddMinutes(30)
                     dialog.cbShutdown.Checked = True
                     dialog.btnCreate.PerformClick()
                     dialog.txtTaskName.Text = "Night"
                     dialog.dtpStartTime.Value = night
                     dialog.dtpDuration.Value = Today.AddSeconds(10)
                     dialog.cbShutdown.Checked = False
                     dialog.btnCreate.PerformClick()
                     dialog.btnOK.PerformClick()
                 End Sub)
            Dim file As String = Path.Combine(Config.UserAppDataPath, "ScheduleTasks.xml")
            Assert.Equal(2, System.Xml.Linq.XDocument.Load(file).Root.Elements("task").Count())
            ScheduleTasks.Tasks = Nothing
            ScheduleTasks.LoadTask()
            Assert.Equal({"Morning", "Night"}, ScheduleTasks.Tasks.Select(Function(t) t.name))
            Assert.Equal({1800L, 10L}, ScheduleTasks.Tasks.Select(Function(t) t.duration))
            Assert.Equal({True, False}, ScheduleTasks.Tasks.Select(Function(t) t.shutdown))
            Assert.Equal({morning.ToString(), night.ToString()}, ScheduleTasks.Tasks.Select(Function(t) t.start_time.ToString()))

            ' A task already past, first in the file, is dropped without leaving an empty slot.
            Dim past As New ScheduleTasks.clsTasks With {.name = "Yesterday", .start_time = Now.AddDays(-1), .duration = 60}
            ScheduleTasks.SaveTask({past, ScheduleTasks.Tasks(0), ScheduleTasks.Tasks(1)})
            ScheduleTasks.Tasks = Nothing
            ScheduleTasks.LoadTask()
            Assert.Equal({"Morning", "Night"}, ScheduleTasks.Tasks.Select(Function(t) t.name))

            dialog = ClickAndWaitFor(Of frmScheduleTask)(Main.menuScheduleTask)
            OnUI(Sub()
                     Assert.Equal({"Morning", "Night"}, dialog.lvTaskList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                     dialog.lvTaskList.Items(0).Selected = True
                     dialog.DeleteToolStripMenuItem.PerformClick()
                     dialog.btnOK.PerformClick()
                 End Sub)
            ScheduleTasks.LoadTask()
            Assert.Equal({"Night"}, ScheduleTasks.Tasks.Select(Function(t) t.name))
        Finally
            ScheduleTasks.Tasks = Nothing
            ScheduleTasks.SaveTask(Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub ATaskDueRestartsTheRecordingStopsItAfterItsDurationAndShutsDown()
        OnRecordTab(
            Sub()
                closeAsked = False
                AddHandler Main.FormClosing, AddressOf KeepOpen
                Dim task As New ScheduleTasks.clsTasks With {.name = "News", .start_time = Now.AddSeconds(2), .duration = 4, .shutdown = True}
                Try
                    OnUI(AddressOf RecordTab.btnRecord.PerformClick)
                    ScheduleTasks.Tasks = {task}
                    WaitOnUI(Function() RecordTab.lblSchedule.Text.Contains("[ News ]"), "the task's notice", 2)
                    WaitUntil(Function() ScheduleTasks.CurrentRunningTask Is task, "the task to start", 5)
                    Assert.True(OnUI(Function() RecordTab.isRestartedByScheduleTask))
                    ' The recording already running was stopped and a new one started for the task.
                    Dim items As myRecordingItem() = Recordings()
                    Dim taskRecording As myRecordingItem = OnUI(Function() items.Single(Function(i) i.RecStatus = RecordingStatus.Recording))
                    Assert.Equal(RecordingStatus.Completed, OnUI(Function() items.Single(Function(i) i IsNot taskRecording).RecStatus))
                    Assert.False(closeAsked)

                    WaitOnUI(Function() RecordTab.RecStatus = RecordingStatus.Stopped, "the task to end", 8)
                    Assert.Equal(RecordingStatus.Completed, OnUI(Function() taskRecording.RecStatus))
                    Assert.InRange(OnUI(Function() taskRecording.Duration.TotalSeconds), 3, 4.6)
                    Assert.False(OnUI(Function() RecordTab.isRestartedByScheduleTask))
                    Assert.True(closeAsked)
                Finally
                    RemoveHandler Main.FormClosing, AddressOf KeepOpen
                    ScheduleTasks.Tasks = Nothing
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub TheRecorderStartsOnTheInputThatTheChosenSourceRecordsFrom()
        OnRecordTab(
            Sub()
                Dim log As String = EvneTia.EvneTia.Tools.fileLog
                Dim before As Integer = If(File.Exists(log), File.ReadAllText(log).Length, 0)
                EvneTiaTests.OnWasapiPath(Func.ACA, Sub()
                                                        For Each source As EvneTia.EvneTia.RecordFrom In {EvneTia.EvneTia.RecordFrom.DeviceSound, EvneTia.EvneTia.RecordFrom.Microphone}
                                                            OnUI(Sub() RecordTab.cbSource.SelectedIndex = source)
                                                            Main.BeginInvoke(New MethodInvoker(AddressOf RecordTab.btnRecord.PerformClick))
                                                            WaitOnUI(Function() RecordTab.RecStatus = RecordingStatus.Recording, "the recording of " & source.ToString())
                                                            OnUI(AddressOf RecordTab.btnRecord.PerformClick)
                                                        Next
                                                    End Sub)
                Dim written As String = File.ReadAllText(log).Substring(before)
                Assert.Contains("record from WASAPI: 1, Microphone (Stand-in Audio)", written)
                Assert.Contains("record from WASAPI: 1, Speakers (Stand-in Audio)", written)
                Assert.Equal({RecordingStatus.Completed, RecordingStatus.Completed}, OnUI(Function() Recordings().Select(Function(i) i.RecStatus).ToArray()))
            End Sub)
    End Sub

    <Fact>
    Public Sub TasksDueTogetherStartOnceEachAndKeepTheirOwnFiles()
        OnRecordTab(
            Sub()
                Dim start As Date = Now.AddSeconds(2)
                Dim alpha As New ScheduleTasks.clsTasks With {.name = "Alpha", .start_time = start, .duration = 3}
                Dim beta As New ScheduleTasks.clsTasks With {.name = "Beta", .start_time = start, .duration = 3}
                Try
                    ScheduleTasks.Tasks = {alpha, beta}
                    WaitUntil(Function() ScheduleTasks.CurrentRunningTask IsNot Nothing, "a task to start", 5)
                    WaitOnUI(Function() RecordTab.RecStatus = RecordingStatus.Stopped, "the task to end", 8)
                    Dim files As String() = OnUI(Function() Recordings().Select(Function(i) i.FullName).ToArray())
                    Assert.Equal(2, files.Distinct().Count())
                    Assert.All(files, Sub(f) Assert.True(File.Exists(f), f))
                Finally
                    ScheduleTasks.Tasks = Nothing
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ATaskThatTheTrialCutsEndsWithItsShutdown()
        OnRecordTab(
            Sub()
                Dim device As AudioSoundRecorder.AudioSoundRecorder = CoreAudio.ASR
                CoreAudio.ASR = New AheadRecorder With {.Ahead = TimeSpan.FromSeconds(178)}
                closeAsked = False
                AddHandler Main.FormClosing, AddressOf KeepOpen
                Dim task As New ScheduleTasks.clsTasks With {.name = "Long", .start_time = Now.AddSeconds(1), .duration = 600, .shutdown = True}
                Try
                    ScheduleTasks.Tasks = {task}
                    WaitUntil(Function() ScheduleTasks.CurrentRunningTask Is task, "the task to start", 5)
                    WaitUntil(Function() closeAsked, "the shutdown", 10)
                    Assert.Equal(RecordingStatus.Stopped, OnUI(Function() RecordTab.RecStatus))
                    Assert.InRange(OnUI(Function() Recordings().Single().Duration.TotalSeconds), 180, 181.5)
                Finally
                    RemoveHandler Main.FormClosing, AddressOf KeepOpen
                    ScheduleTasks.Tasks = Nothing
                    CoreAudio.ASR = device
                End Try
            End Sub)
    End Sub
End Class
